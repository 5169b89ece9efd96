' Looks up matches between the installer's installation records, satellite product entries and
' product info list. Each function compares names, and in two cases versions too, and returns the
' first match or a Boolean.
Imports System.Security
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports DevExpress.XtraWizard
Imports System.Web
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Cryptography
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.UserSystemService
Imports CHK_NETCore.LoadSystemExtensions.Extensions
Imports System.ServiceModel
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.FileTransferService
Imports LORVAVEX.MINETRA.CoreFoundation.ePub
Imports LORVAVEX.MINETRA.CoreFoundation.ePub.Serialized

Namespace Classes
Partial Public Class CLS_SatelliteInstaller

#Region "Methods"

#Region "Internal Functions"
    ''' <summary>
    ''' Returns True only when an installation record already carries this process's satellite name
    ''' and its new version.
    ''' </summary>
    Private Function AvailableUpdatesExistFor(_Process As CLS_Processes) As Boolean

        ' Both fields are compared with Equals, not with a case-insensitive comparer, so for
        ' strings "1.0" and "1.0 " or a different letter case do not match.
        Return _InstalationsInfo.Any(Function(inst As CLS_InstalacionInfo) inst.Producto.Equals(_Process.SatelliteName) AndAlso inst.Version.Equals(_Process.NewVersion))


    End Function

    ''' <summary>
    ''' Finds the satellite entry for a product by name alone; version is ignored, so a product
    ''' "Core" matches a satellite entry "CORE" of any version. Returns the default value when none
    ''' match.
    ''' </summary>
    Private Overloads Function GetProductoSatelliteInfo(product As CLS_ProductInfo) As CLS_ProductoSatelliteInfo

        Return _ProductoSatelliteInfos.FirstOrDefault(Function(sat As CLS_ProductoSatelliteInfo) sat.Name.Equals(product.Name, StringComparison.OrdinalIgnoreCase))


    End Function

    ''' <summary>
    ''' Reverse lookup under the same name, picked by argument type: from a satellite entry it
    ''' returns the matching product from GetProductsInfo().
    ''' </summary>
    Private Overloads Function GetProductoSatelliteInfo(productosatelliteinfo As CLS_ProductoSatelliteInfo) As CLS_ProductInfo

        ' Name and NewVersion must both equal the satellite's Name and Version, ignoring case, so
        ' a product whose new version differs gives no match.
        Return GetProductsInfo().FirstOrDefault(Function(prod As CLS_ProductInfo) prod.Name.Equals(productosatelliteinfo.Name, StringComparison.OrdinalIgnoreCase) AndAlso prod.NewVersion.Equals(productosatelliteinfo.Version, StringComparison.OrdinalIgnoreCase))
    End Function

#End Region


#End Region

End Class
End Namespace

' Persists the product-information record through the data-layer class of the same name and pushes
' the saved product version to the central license service. Save(entity) inserts when Id is 0 and
' updates otherwise, then tries the version update. The parameterless Save loads the current
' record, stamps it with a fixed version string and sends it through Save(entity).
' ConnectionString must be set before either save, because it is only forwarded to the shared
' data-layer instance.
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Core
Imports LORVAVEX.EVRERA

Namespace Welravia.BusinessLayer
Public Class CLS_ProductInfo

    'Constantes
    Public Const WelraviaExeFile As String = "Welravia.exe"

    ''' <summary>
    ''' Every member delegates to this one data-layer instance, so the connection string set through
    ''' the property applies to all of their calls.
    ''' </summary>
    Private ReadOnly _productInfo As New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_ProductInfo()

    Public Property ConnectionString As String
        Get
            Return _productInfo.ConnectionString
        End Get
        Set(ByVal value As String)
            _productInfo.ConnectionString = value
        End Set
    End Property

    Public Function GetEntityObject() As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo
        Return _productInfo.GetEntityObject()
    End Function

    Public Function Save(ByVal ProductInfo As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo) As Integer
        Try
            Dim RetVal As Integer = 0

            If ProductInfo IsNot Nothing Then
                ' An Id of 0 marks a record that has not yet been stored.
                If ProductInfo.Id = 0 Then
                    RetVal = _productInfo.Insert(ProductInfo)
                Else
                    RetVal = _productInfo.Update(ProductInfo)
                End If

                'Actualizar el campo de la versión en ARK_PROYECTOS, tabla de proyectos de la central Minetra
                Try

                    ' The empty Catch swallows any failure here, so the saved row is kept and
                    ' RetVal is still returned even if the license service cannot be reached.
                    Dim LicenseServiceProxy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    LicenseServiceProxy.LicenseServiceActive()
                    LicenseServiceProxy.UpdateProjectVersion([GLOBAL].CONFIG.ProjectCode, ProductInfo.WelraviaVersion)
                Catch
                End Try

                Return RetVal
            Else
                Throw New Exception(CoreFoundation.Resources.InvalidInstance)
            End If
        Catch ex As Exception
            ' Any error, including the Nothing case above, is printed to the console and rethrown
            ' as a plain Exception that carries only its message.
            Dim msg As String = String.Format("{0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
    Public Function Save() As Integer
        Try
            Dim welraviaVersion As String = "4.0.008"

            Dim ProductInfo As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo = _productInfo.GetEntityObject()
            If Not String.IsNullOrEmpty(welraviaVersion) Then
                'actualizar la versión en la tabla WELRAVIA_PRODUCT_INFO
                ProductInfo.WelraviaVersion = welraviaVersion
                Me.Save(ProductInfo)
            End If
            ' The value that Save(entity) returns is discarded, so the result is the Id of the
            ' loaded object, and any failure yields -1.
            Return CInt(ProductInfo.Id)

        Catch
            Return -1
        End Try

    End Function
End Class
End Namespace

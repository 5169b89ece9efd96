' Removes an installed satellite in a fixed order: menu entries, option-type reset, book assembly
' data, local unregistration, a best-effort license-service unregistration, and then its module
' DLL files. ListProducts.xml decides which DLLs go. A listed satellite loses each DLL that no
' other listed satellite shares, and the list is rewritten without it. An unlisted satellite falls
' back to the conventional Prod.<code>.dll file.
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_ProductsDLL
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_ProductsProcess

Namespace Controls

    Partial Public Class DownloadSatellitesXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl



        Private Function FncDeleteSatellite(SateliteSelect As CLS_SatelliteInfo) As Boolean
            Try
                Dim oMENUs As New CLS_MENU
                oMENUs.DeleteSatelliteMenu(SateliteSelect.ProgramCode)
                Dim oConfigurationBal As New CLS_ClientConfiguration
                Dim _optionType = oConfigurationBal.GetOptionType()
                ' A non-positive option type skips the check. When the current type has no menu
                ' level id left after the deletion above, the configuration's option type is
                ' updated.
                If _optionType > 0 Then
                    If oMENUs.GetIdNIVMEN00(_optionType) = 0 Then
                        oConfigurationBal.UpdateOptionTypeId()
                    End If
                End If
                Dim oBooksEx = New CLS_AppExtAssemblyBookConfig
                oBooksEx.DeleteAssemblyInformation(SateliteSelect.ProgramCode)
                Dim oSatelliteBAL = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL
                oSatelliteBAL.UnregisterSatellite(SateliteSelect.ProgramCode)
                ' Any license-service failure is swallowed, so a missing connection cannot stop
                ' the local removal.
                Try
                    Dim _ClsServiceLicence = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    _ClsServiceLicence.LicenseServiceActive()
                    _ClsServiceLicence.UnregisterSatellite(Project.Id, SateliteSelect.ProgramCode)
                Catch
                End Try

                Dim methodResult = LoadXML()
                If methodResult IsNot Nothing Then
                    If methodResult.Any(Function(a) a.NameSatelite = SateliteSelect.ProgramCode) Then
                        Dim result3 = methodResult.FindAll(Function(a) a.NameSatelite = SateliteSelect.ProgramCode)
                        For Each sateliteinfo In result3
                            ' A DLL shared with another listed satellite is kept. For example, if
                            ' A and B both list Common.dll, removing A leaves Common.dll and
                            ' deletes only the DLLs that A alone uses.
                            Dim result2 = methodResult.Find(Function(b) b.NameSatelite <> SateliteSelect.ProgramCode AndAlso b.NameDll = sateliteinfo.NameDll)
                            If result2 Is Nothing Then
                                Dim dll = $"{Application.StartupPath}\Modules\{sateliteinfo.NameDll}"
                                If File.Exists(dll) Then
                                    File.Delete(dll)
                                End If
                            End If
                        Next
                        ' Every entry for this satellite is removed and the file is rewritten, so
                        ' a later call for the same code takes the unlisted branch.
                        methodResult.RemoveAll(Function(a) a.NameSatelite = SateliteSelect.ProgramCode)
                        SaveXML(methodResult)
                    Else
                        If IsConectedToInternet() Then
                            ' When the web-service removal returns False, the local
                            ' Prod.<code>.dll is deleted here. When it returns True, the file is
                            ' left untouched.
                            If Not DeleteProductoByWs(SateliteSelect.ProgramCode, SateliteSelect.Version, String.Empty) Then
                                Dim dll = $"{Application.StartupPath}\Modules\Prod.{SateliteSelect.ProgramCode}.dll"
                                If File.Exists(dll) Then
                                    File.Delete(dll)
                                End If
                            End If
                        Else
                            ' When offline, the conventional module file is deleted directly.
                            Dim dll = $"{Application.StartupPath}\Modules\Prod.{SateliteSelect.ProgramCode}.dll"
                            If File.Exists(dll) Then
                                File.Delete(dll)
                            End If
                        End If
                    End If
                Else
                    ' Without ListProducts.xml, the same online and offline fallback as for an
                    ' unlisted satellite applies.
                    If IsConectedToInternet() Then
                        If Not DeleteProductoByWs(SateliteSelect.ProgramCode, SateliteSelect.Version, String.Empty) Then
                            Dim dll = $"{Application.StartupPath}\Modules\Prod.{SateliteSelect.ProgramCode}.dll"
                            If File.Exists(dll) Then
                                File.Delete(dll)
                            End If
                        End If
                    Else
                        Dim dll = $"{Application.StartupPath}\Modules\Prod.{SateliteSelect.ProgramCode}.dll"
                        If File.Exists(dll) Then
                            File.Delete(dll)
                        End If
                    End If
                End If
                Return True
            Catch ex As Exception
                ' Any failure above is rethrown as a new Exception that appends the original
                ' message. Steps already completed are not undone.
                Throw New Exception($"No Existe la base de Datos{vbCrLf}{ex.Message}")
            End Try
        End Function
    End Class
End Namespace

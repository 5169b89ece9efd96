''' <summary>
''' Entry of the programs into CHK_NET, the product and project manager.
''' </summary>
Public Class CLS_ChkNet

    ''' <summary>
    ''' Opens the CHK_NET project manager (xCNC180010) for the signed-in user with the licence of
    ''' the open project as the licence service gives it; Level 1 (administrator) opens it in
    ''' administrator mode, any other level with the user's permissions only.
    ''' </summary>
    Public Sub ExecuteSatelliteManagmentFormWithPermissions(ByVal Level As Integer)
        Dim proxy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
        proxy.LicenseServiceActive()
        Using manager As New Forms.xCNC180010
            manager.LicenseServiceProxy = proxy
            manager.LicenseInfo = proxy.GetLicense(If(LORVAVEX.EVRERA.GLOBAL.CONFIG Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.CONFIG.LicenseSerial))
            manager.AdminMode = (Level = 1)
            manager.UserLogin = If(LORVAVEX.EVRERA.GLOBAL.gUsuario Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.gUsuario.Login)
            manager.ShowDialog()
        End Using
    End Sub

End Class

Namespace Global.LORVAVEX.MINETRA.WinForms
Partial Public Class XtraMinetraToolBar

    ''' <summary>
    ''' Body of the partial OpenProductsManager; the toolbar passes Level 1 for Nivel-1 users,
    ''' otherwise 0.
    ''' </summary>
    Private Sub OpenProductsManager(ByVal Level As Integer)
        Call New LORVAVEX.MINETRA.WinForms.Chk_Net.CLS_ChkNet().ExecuteSatelliteManagmentFormWithPermissions(Level)
    End Sub

End Class
End Namespace

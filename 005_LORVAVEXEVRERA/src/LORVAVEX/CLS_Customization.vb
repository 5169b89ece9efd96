' Stores a DevExpress skin name and a culture name, and applies them to the default look-and-feel
' and the calling thread.
Imports LORVAVEX.EVRERA
Namespace Global.LORVAVEX
Public Class CLS_Customization
    Public Property CultureFormat As String
    Public Property Theme As String

    Sub New()
        ' Defaults to the current culture, so Apply changes nothing there until CultureFormat is
        ' reassigned.
        CultureFormat = Threading.Thread.CurrentThread.CurrentCulture.Name
        Theme = "Metropolis"
    End Sub

    Public Sub Apply()
        If Not String.IsNullOrEmpty(Theme) AndAlso Not DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveSkinName.Equals(Theme) Then DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(Theme)
        If Not String.IsNullOrEmpty(CultureFormat) AndAlso Not Threading.Thread.CurrentThread.CurrentCulture.Name.Equals(CultureFormat) Then
            ' Only the calling thread's CurrentCulture changes.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(CultureFormat)
        End If
    End Sub
End Class
End Namespace

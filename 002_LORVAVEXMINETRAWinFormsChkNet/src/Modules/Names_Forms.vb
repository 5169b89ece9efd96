''' <summary>
''' Captions of the windows of CHK_NET, for the messages they show.
''' </summary>
Public Class Names_Forms
    Public Const xAlerts As String = "Alertas"
End Class

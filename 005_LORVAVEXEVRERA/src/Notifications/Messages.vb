Namespace Notifications
''' <summary>
''' Texts of the messages the framework's forms show.
''' </summary>
Public Class Messages
    Public Const MSG0035 As String = "Debe capturar un valor antes de guardar."
End Class
End Namespace

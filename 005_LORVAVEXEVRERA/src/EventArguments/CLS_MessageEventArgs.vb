' Event argument that carries a single text message to event handlers.
Namespace EventArguments

    Public Class CLS_MessageEventArgs
        Inherits EventArgs
        Public Property Message As String
        Public Sub New(Message As String)
            Me.Message = Message
        End Sub
    End Class

End Namespace

Namespace eBook
''' <summary>
''' Texts the internal books show; {0} takes the book name or the message of the error.
''' </summary>
Public NotInheritable Class MessagesResources
    Private Sub New()
    End Sub

    Public Const BookDescription As String = "Libro interno {0}"
    Public Const TemplateError As String = "No se pudo crear la plantilla del libro. {0}"
    Public Const eBOOKMsgFailedSave As String = "No se pudo guardar la información. {0}"
    Public Const NullObjetoNoValido As String = "El objeto recibido está vacío o no es válido."
End Class
End Namespace

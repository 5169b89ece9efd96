''' <summary>
''' Messages of the CoreFoundation business layer; {0} takes the message of the error.
''' </summary>
Public NotInheritable Class Resources
    Private Sub New()
    End Sub

    Public Const InvalidInstance As String = "La instancia recibida no es válida."
    Public Const Msg_Get As String = "No se pudo obtener la información. {0}"
    Public Const Msg_Save As String = "No se pudo guardar la información. {0}"
    Public Const Msg_Delete As String = "No se pudo eliminar la información. {0}"
End Class

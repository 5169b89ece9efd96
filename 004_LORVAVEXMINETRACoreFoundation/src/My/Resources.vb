Namespace My.Resources
''' <summary>
''' The project's own texts that the business layer reads as My.Resources.
''' </summary>
Friend Module Resources
    ' Field names and labels of the notification recipients book.
    Friend ReadOnly Property Tab_Notificacion As String = "Notificacion"
    Friend ReadOnly Property Tab_NotifTipoDestinatario As String = "TipoDestinatario"
    Friend ReadOnly Property Tab_NotifDestinatarioName As String = "NombreDestinatario"
    Friend ReadOnly Property Tab_NotifDestinatarioEMail As String = "EmailDestinatario"
    ' Field types.
    Friend ReadOnly Property type_text As String = "Texto"
    Friend ReadOnly Property type_search As String = "Busqueda"
    ' Messages; {0} takes the message of the error.
    Friend ReadOnly Property EntityObject_Nothing As String = "No se recibió un objeto de entidad válido."
    Friend ReadOnly Property Msg_ErrorGuardar As String = "No se pudo guardar el registro. {0}"
    Friend ReadOnly Property Msg_ErrorEliminar As String = "No se pudo eliminar el registro. {0}"
End Module
End Namespace

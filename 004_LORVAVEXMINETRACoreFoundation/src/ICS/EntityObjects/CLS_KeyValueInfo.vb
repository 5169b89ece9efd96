Namespace ICS.EntityObjects
    ''' <summary>
    ''' Base de las entidades que se identifican por su Id.
    ''' </summary>
    Public Class CLS_KeyValueInfo
        Public Property Id As Int32
    End Class
End Namespace

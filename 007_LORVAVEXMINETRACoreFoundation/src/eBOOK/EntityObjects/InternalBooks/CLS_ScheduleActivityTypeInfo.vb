' Holds a schedule activity type as an id and a name, with the NUM_DOC and DescrTipo column names
' they map to.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleActivityTypeInfo

#Region " Properties "

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Name As String = "DescrTipo"
    End Class

    Public Property Id() As Integer
    Public Property Name() As String = String.Empty

#End Region

End Class
End Namespace

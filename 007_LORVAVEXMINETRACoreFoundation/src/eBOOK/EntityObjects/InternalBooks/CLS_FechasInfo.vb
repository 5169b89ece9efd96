' Stores one date entry as separate day and month integers with a description, plus key constants.
' No year is kept, and nothing here checks the day or month range.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_FechasInfo
        Public Class FieldNames
            Public Const Id As String = "ID"
            Public Const Dia As String = "Dia"
            Public Const Mes As String = "Mes"
            Public Const Descripcion As String = "Descripcion"
        End Class
        Public Property Id As Integer
        Public Property Dia As Integer
        Public Property Mes As Integer
        Public Property Descripcion As String
    End Class
End Namespace

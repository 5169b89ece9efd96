' Pairs an eLayoutConfigId with a BookId and keeps BookName alongside them, while FieldNames gives
' each property's field name, with Id mapped to "NUM_DOC".
Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' Object associated with the BD 
    ''' </summary>
    Public Class CLS_eLayoutBookConfig_Info

#Region "Properties"

        Public Property Id As Integer
        Public Property eLayoutConfigId As Integer
        Public Property BookId As Integer
        ''' <summary>
        ''' BookName is stored as its own value, and nothing in this class keeps it in step with
        ''' BookId.
        ''' </summary>
        Public Property BookName As String

#End Region

#Region "Nombre de los Campos"

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const eLayoutConfigId As String = "eLayoutConfigId"
            Public Const BookId As String = "BookId"
            Public Const BookName As String = "BookName"
        End Class

#End Region

    End Class

End Namespace

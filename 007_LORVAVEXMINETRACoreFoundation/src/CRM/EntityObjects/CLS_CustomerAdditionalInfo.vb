' Describes one additional-info page of a customer record: the book and view it belongs to, its
' name and description, and whether it relates one-to-one or one-to-many through a named field.
' FieldName holds the matching column names.
Namespace CRM.EntityObjects
Public Class CLS_CustomerAdditionalInfo
#Region " Clases "
    Public Enum eRelationType
        OneToOne
        OneToMany
    End Enum
    Public Class FieldName
        ''' <summary>
        ''' The Id key maps to column num_doc, not Id.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const BookId As String = "BookId"
        Public Const PageName As String = "PageName"
        Public Const PageDescription As String = "PageDescription"
        Public Const RelationType As String = "RelationType"
        Public Const RelationFieldName As String = "RelationField"
        Public Const ViewId As String = "ViewId"
    End Class
#End Region
    Public Property Id As Integer
    Public Property BookId As Integer
    Public Property PageName As String = String.Empty
    Public Property PageDescription As String = String.Empty
    Public Property RelationType As eRelationType
    Public Property RelationFieldName As String = String.Empty
    Public Property ViewId As Integer
End Class
End Namespace

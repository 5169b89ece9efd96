' Plain data holder for a named form layout stored as XML text, with nested string constants
' giving a column name for each property.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_eControlLayout_Info
    Public Class FieldName
        ''' <summary>
        ''' Unlike every other constant here, the Id column name does not match its property name.
        ''' </summary>
        Public Const Id = "NUM_DOC"
        Public Const FormName = "FormName"
        Public Const LayoutName = "LayoutName"
        Public Const ExtraKey = "ExtraKey"
        Public Const LayoutXml = "LayoutXml"
        Public Const IsDefault = "IsDefault"
    End Class

    Public Property Id As Integer
    Public Property FormName As String
    Public Property LayoutName As String
    Public Property ExtraKey As String
    Public Property LayoutXml As String
    Public Property IsDefault As Boolean
End Class
End Namespace

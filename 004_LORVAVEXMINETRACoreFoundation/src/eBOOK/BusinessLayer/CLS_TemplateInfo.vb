Namespace eBook.BusinessLayer
''' <summary>
''' The header of a book template: its name (Description), version, kind and the user who saved it
''' last.
''' </summary>
Public Class CLS_TemplateInfo
    Public Enum eType
        Book = 0
        Report = 1
    End Enum

    Public Property Id As Integer
    Public Property Description As String = String.Empty
    Public Property Version As String = String.Empty
    Public Property TemplateType As eType = eType.Book
    Public Property LastPassword As String = String.Empty
    Public Property LastModification As Date = Today

    ''' <summary>
    ''' Column names of the template header table (PLANTILLA).
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "CVE_DOC"
        Public Const Description As String = "DESC_DOC"
        Public Const Version As String = "VERSION"
        Public Const TemplateType As String = "TIPO"
        Public Const LastPassword As String = "ULT_USUARIO"
        Public Const LastModification As String = "FECHA_MOD"
    End Class
End Class
End Namespace

Namespace eBook.BusinessLayer
''' <summary>
''' A help definition: the table it lists, up to three of its columns and their headings.
''' </summary>
Public Class CLS_TabEstInfo
    Public Property Id As Integer
    Public Property Code As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property TableName As String = String.Empty
    Public Property Field1 As String = String.Empty
    Public Property Field2 As String = String.Empty
    Public Property Field3 As String = String.Empty
    Public Property Header1 As String = String.Empty
    Public Property Header2 As String = String.Empty
    Public Property Header3 As String = String.Empty

    ''' <summary>
    ''' Columns of the help definitions table TABEST.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "ID"
        Public Const Code As String = "CODIGO"
        Public Const Description As String = "DESCRIPCION"
        Public Const TableName As String = "TABLA"
        Public Const Field1 As String = "CAMPO1"
        Public Const Field2 As String = "CAMPO2"
        Public Const Field3 As String = "CAMPO3"
        Public Const Header1 As String = "ENCABEZADO1"
        Public Const Header2 As String = "ENCABEZADO2"
        Public Const Header3 As String = "ENCABEZADO3"
    End Class
End Class
End Namespace

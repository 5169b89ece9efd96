' Holds the display settings of one field in an OLAP cube, namely caption, width, format and area,
' linked to its cube by OLAPCubeId. FieldNames gives the column name string for each property.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_OLAPCubeFieldsCfgInfo

#Region " Enum "
#End Region

#Region " Class FiledNames "
    Public Class FieldNames
        Public Const Id As String = "num_doc"
        Public Const OLAPCubeId As String = "OLAPCubeId"
        Public Const FieldName As String = "fieldname"
        Public Const Caption As String = "caption"
        Public Const Width As String = "width"
        Public Const formatString As String = "formatString"
        Public Const formatType As String = "formatType"
        Public Const area As String = "area"

    End Class
#End Region

#Region " Propiedades "
    Public Property Id As Integer
    Public Property OLAPCubeId As Integer
    Public Property FieldName As String = String.Empty
    Public Property Caption As String = String.Empty
    ''' <summary>
    ''' New instances start with a width of 112, and the text settings start as empty strings rather
    ''' than Nothing.
    ''' </summary>
    Public Property Width As Integer = 112
    Public Property formatString As String = String.Empty
    Public Property formatType As Integer
    Public Property area As Integer
#End Region

End Class
End Namespace

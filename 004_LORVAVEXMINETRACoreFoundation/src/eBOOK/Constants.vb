Namespace eBook
''' <summary>
''' Names and defaults shared by the book layer: book types, default table names and the fixed
''' fields every book header carries.
''' </summary>
Public NotInheritable Class Constants
    Private Sub New()
    End Sub

    ' Book types, the qualifier that tells which agent creates a book.
    Public Const BOOKTYPE_SIMPLEBOOK As String = "SIMPLEBOOK"
    Public Const BOOKTYPE_EXCELBOOK As String = "EXCELBOOK"
    Public Const BOOKTYPE_INTERNALBOOK As String = "INTERNALBOOK"
    Public Const BOOKTYPE_WORKSPACE As String = "WORKSPACE"
    Public Const BOOKTYPE_VIRTUALBOOK As String = "VIRTUALBOOK"
    Public Const BOOKTYPE_MONTHLYBOOK As String = "MONTHLYBOOK"
    Public Const BOOKTYPE_MODULEBOOK As String = "MODULEBOOK"

    ''' <summary>
    ''' Separates the agent and project prefix from the book name in external books (ABC-XXXName).
    ''' </summary>
    Public Shared ReadOnly BOOK_NAME_SEPARATOR As Char() = {"-"c}

    ' Default header and detail table names, formatted with the book Id.
    Public Const HEADER_TABLENAME_DEFAULT As String = "TAB_ENC_{0}"
    Public Const DETAIL_TABLENAME_DEFAULT As String = "TAB_DET_{0}"

    ''' <summary>
    ''' ProgramSec of the attachment that holds a book's model file.
    ''' </summary>
    Public Const MODEL_SEARCH_PROGRAM As String = "MODELO"

    ''' <summary>
    ''' Section name that asks CLS_Book.GetFixedFields for the fixed header fields.
    ''' </summary>
    Public Const FIXED_FIELDS_SECTION As String = "F"

    ' Fixed header fields: label, column name and field type.
    Public Const CIA_FIELDNAME_DESC As String = "Compañía"
    Public Const CIA_FIELDNAME_INTERNAL As String = "CIA"
    Public Const CIA_FIELDNAME_TYPE As String = "Texto"
    Public Const REF_FIELDNAME_DESC As String = "Referencia"
    Public Const REF_FIELDNAME_INTERNAL As String = "REFERENCIA"
    Public Const REF_FIELDNAME_TYPE As String = "Texto"
    Public Const FILENAME_FIELDNAME_DESC As String = "Nombre del archivo"
    Public Const FILENAME_FIELDNAME_INTERNAL As String = "NOMBRE_ARCHIVO"
    Public Const USERCREATE_FIELDNAME_DESC As String = "Usuario que creó"
    Public Const USERCREATE_FIELDNAME_INTERNAL As String = "USUARIO_CREA"
    Public Const DATECREATE_FIELDNAME_DESC As String = "Fecha de creación"
    Public Const DATECREATE_FIELDNAME_INTERNAL As String = "FECHA_CREA"
    Public Const DUEDATE_FIELDNAME_TYPE As String = "Fecha"
    Public Const REVISION_FIELDNAME_DESC As String = "Revisión"
    Public Const REVISION_FIELDNAME_INTERNAL As String = "REVISION"
    Public Const ORIGINAL_URL_LABEL As String = "URL original"
    Public Const ORIGINAL_URL As String = "URL_ORIGINAL"
    Public Const PARALLEL_MATERIAL_LABEL As String = "Material paralelo"
    Public Const PARALLEL_MATERIAL As String = "MATERIAL_PARALELO"
    Public Const NORMALIZED_NAME_LABEL As String = "Nombre normalizado"
    Public Const NORMALIZED_NAME_FIELD As String = "NOMBRE_NORMALIZADO"

    ' Pieces of the console messages.
    Public Const GETBOOKTYPE_METHOD As String = "CLS_Book.GetBookType: "
    Public Const ERR_MSG_MIDDLE As String = " - "
End Class
End Namespace

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK.Entities
''' <summary>
''' Definition of the senders book (origin or flow of the documents): its name, columns and the
''' layout of its template fields.
''' </summary>
Public Module SenderBook
    Public Const DB_INTERNAL_BOOK_NAME As String = "Remitentes"
    Public Const HEADERTABLENAME As String = DB_INTERNAL_BOOK_NAME
    Public Const DESCRIPTION As String = "Origen o flujo de los documentos"
    Public Const DB_VERSION As String = "1.0.0"
    Public Const DB_INTERNAL_BOOK_NAME_SENDER As String = "Remitentes de documentos"
    Public Const DB_PREFIX_SENDER_CODE As String = "REM"

    Public Const DB_COLUMN_SECUENCIAL As String = "Secuencial"
    Public Const DB_COLUMN_CODE As String = CLS_Sender_Info.FieldName.Code
    Public Const DB_COLUMN_DESCRIPTION As String = CLS_Sender_Info.FieldName.Description
    ''' <summary>
    ''' The validity letter of a sender (A active) is kept in the REVISION column that every book
    ''' header has.
    ''' </summary>
    Public Const DB_COLUMN_VALIDITY As String = eBook.Constants.REVISION_FIELDNAME_INTERNAL
    ''' <summary>
    ''' Heading of the validity column in the senders help.
    ''' </summary>
    Public Const DB_COLUMN_LAND As String = "Vigencia"

    Public Const CSTYPESTRING As String = "Texto"
    Public Const CSTYPENUMBER As String = "Entero"
    Public Const SMALLLENGHTCODE As Integer = 10
    Public Const MEDIUMLENGHT As Integer = 100
    Public Const LINEHEIGHT As Integer = 21
    Public Const VARIABLEWIDTH As Integer = 112
End Module
End Namespace

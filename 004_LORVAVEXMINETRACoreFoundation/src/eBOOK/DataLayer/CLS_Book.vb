Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.DataLayer
''' <summary>
''' Document lookups in a book's header table, through the system connection.
''' </summary>
Public NotInheritable Class CLS_Book
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The highest Id of the book's header table: 0 when it holds no document, -1 when there is
    ''' no such book.
    ''' </summary>
    Public Shared Function GetLastAssignedDocumentNumber(ByVal BookId As Integer) As Integer
        Return LastDocument(New CLS_Conf_Bloq(SystemConnection).GetBook(BookId))
    End Function

    Public Shared Function GetLastAssignedDocumentNumber(ByVal BookName As String) As Integer
        Return LastDocument(New CLS_Conf_Bloq(SystemConnection).GetBook(BookName))
    End Function

    ''' <summary>
    ''' True when the header table of book BookId holds document DocumentId.
    ''' </summary>
    Public Shared Function DocumentExistsInBook(ByVal BookId As Integer, ByVal DocumentId As Integer) As Boolean
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(SystemConnection).GetBook(BookId)
        If Book.Id <= 0 Then Return False
        Return CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM {0} WHERE {1} = @doc", CLS_MAESTRA.QuoteName(CLS_MAESTRA.HeaderTableOf(Book)), CLS_MAESTRA.KEY_COLUMN),
                                            SystemConnection, New SqlParameter("@doc", DocumentId))) > 0
    End Function

    Private Shared Function LastDocument(ByVal Book As CLS_BookInfo) As Integer
        If Book.Id <= 0 Then Return -1
        Dim Value As Object = SqlHelper.ExecuteScalar(String.Format("SELECT MAX({0}) FROM {1}", CLS_MAESTRA.KEY_COLUMN, CLS_MAESTRA.QuoteName(CLS_MAESTRA.HeaderTableOf(Book))), SystemConnection)
        If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
        Return CInt(Value)
    End Function

    Private Shared ReadOnly Property SystemConnection As String
        Get
            Return LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
        End Get
    End Property
End Class
End Namespace

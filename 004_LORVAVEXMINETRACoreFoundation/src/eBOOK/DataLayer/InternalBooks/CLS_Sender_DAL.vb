Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' The document senders (book Remitentes: code and description, the columns of its template).
''' The overloads that take a connection string or a
''' transaction work on DbMinetra, where the table bears the book name.
''' </summary>
Public Class CLS_Sender_DAL
    Inherits CLS_InternalBookDAL

    ''' <summary>
    ''' The same book name is passed explicitly to each QueryOn, InsertOn and UpdateOn call below,
    ''' so the default and the connection-string or transaction overloads address a table of the
    ''' same name.
    ''' </summary>
    Protected Overrides ReadOnly Property BookName As String
        Get
            Return DB_INTERNAL_BOOK_NAME
        End Get
    End Property

    ''' <summary>
    ''' Returns a CLS_ProcesoModulo_Info built by First, or Nothing when no row has that key.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer) As CLS_ProcesoModulo_Info
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    ''' <summary>
    ''' The connection-string overloads pass Nothing as the transaction, and the transaction
    ''' overloads pass Nothing as the connection string, so exactly one of the two reaches the base
    ''' call.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As Integer, ByVal ConnectionString As String) As CLS_ProcesoModulo_Info
        Return First(QueryOn(DB_INTERNAL_BOOK_NAME, CLS_MAESTRA.KEY_COLUMN & " = @id", ConnectionString, Nothing, New SqlParameter("@id", Id)))
    End Function

    Public Function GetSenders() As DataTable
        Return Query(String.Empty)
    End Function

    Public Function GetSenders(ByVal ConnectionString As String) As DataTable
        ' Empty condition, as in GetSenders(): every sender row, unconverted.
        Return QueryOn(DB_INTERNAL_BOOK_NAME, String.Empty, ConnectionString, Nothing)
    End Function

    ''' <summary>
    ''' Id of the sender with code Code, or 0.
    ''' </summary>
    Public Function GetId(ByVal Code As String) As Integer
        ' CodeParameter turns Nothing into an empty string and trims the code, so " REM1 " is
        ' looked up as "REM1".
        Return FirstId(Query(DB_COLUMN_CODE & " = @code", CodeParameter(Code)))
    End Function

    Public Function GetId(ByVal Code As String, ByVal ConnectionString As String) As Integer
        Return FirstId(QueryOn(DB_INTERNAL_BOOK_NAME, DB_COLUMN_CODE & " = @code", ConnectionString, Nothing, CodeParameter(Code)))
    End Function

    Public Function GetId(ByVal Code As String, ByVal Transact As SqlTransaction) As Integer
        Return FirstId(QueryOn(DB_INTERNAL_BOOK_NAME, DB_COLUMN_CODE & " = @code", Nothing, Transact, CodeParameter(Code)))
    End Function

    Public Function Insert(ByVal Sender As CLS_Sender_Info) As Integer
        ' The generated key is stored in Sender.Id before it is returned.
        Sender.Id = MyBase.Insert(Values(Sender))
        Return Sender.Id
    End Function

    Public Function Insert(ByVal Sender As CLS_Sender_Info, ByVal ConnectionString As String) As Integer
        Sender.Id = InsertOn(DB_INTERNAL_BOOK_NAME, Values(Sender), ConnectionString, Nothing)
        Return Sender.Id
    End Function

    Public Function Insert(ByVal Sender As CLS_Sender_Info, ByVal Transact As SqlTransaction) As Integer
        Sender.Id = InsertOn(DB_INTERNAL_BOOK_NAME, Values(Sender), Nothing, Transact)
        Return Sender.Id
    End Function

    Public Function Update(ByVal Sender As CLS_Sender_Info) As Integer
        ' Values holds only code and description, so an update never changes the validity column.
        Return MyBase.Update(Sender.Id, Values(Sender))
    End Function

    Public Function Update(ByVal Sender As CLS_Sender_Info, ByVal ConnectionString As String) As Integer
        Return UpdateOn(DB_INTERNAL_BOOK_NAME, Sender.Id, Values(Sender), ConnectionString, Nothing)
    End Function

    Public Function Update(ByVal Sender As CLS_Sender_Info, ByVal Transact As SqlTransaction) As Integer
        Return UpdateOn(DB_INTERNAL_BOOK_NAME, Sender.Id, Values(Sender), Nothing, Transact)
    End Function

    ''' <summary>
    ''' Trimming here applies only to lookups; the values written by Values are not trimmed.
    ''' </summary>
    Private Shared Function CodeParameter(ByVal Code As String) As SqlParameter
        Return New SqlParameter("@code", If(Code, String.Empty).Trim)
    End Function

    ''' <summary>
    ''' Only the first row is used; Nothing for a missing table or no rows. Validity comes from the
    ''' REVISION column that DB_COLUMN_VALIDITY names, and any null text column is read as
    ''' String.Empty.
    ''' </summary>
    Private Shared Function First(ByVal Table As DataTable) As CLS_ProcesoModulo_Info
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Dim Row As DataRow = Table.Rows(0)
        Return New CLS_ProcesoModulo_Info With {.Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN), .Code = Field(Of String)(Row, DB_COLUMN_CODE, String.Empty),
                                                .Description = Field(Of String)(Row, DB_COLUMN_DESCRIPTION, String.Empty), .Validity = Field(Of String)(Row, DB_COLUMN_VALIDITY, String.Empty)}
    End Function

    ''' <summary>
    ''' Only the two template columns are written; the key and the REVISION column are left to the
    ''' base class and the database.
    ''' </summary>
    Private Shared Function Values(ByVal Sender As CLS_Sender_Info) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {{DB_COLUMN_CODE, Sender.Code}, {DB_COLUMN_DESCRIPTION, Sender.Description}}
    End Function
End Class
End Namespace

' Gives business code direct row access to the internal book named at construction, with values
' passed as column-name dictionaries. Calls without "On" go through the base class, which looks up
' the book's registered header table and uses ConnectionString. The "On" variants use the given
' connection string instead and address a table named exactly like the book, with no transaction.
' Rows come back as DataTables ordered by Id.
Imports System.Data.SqlClient

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The rows of any internal book's header table, for the books whose business class reads and
''' writes them directly by column name.
''' </summary>
Friend NotInheritable Class CLS_BookRowsDAL
    Inherits CLS_InternalBookDAL

    Private ReadOnly m_BookName As String

    Friend Sub New(ByVal BookName As String, ByVal ConnectionString As String)
        m_BookName = BookName
        ' A blank or whitespace string keeps the connection the base constructor took from the
        ' global configuration, if there was one.
        If Not String.IsNullOrWhiteSpace(ConnectionString) Then Me.ConnectionString = ConnectionString
    End Sub

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Friend Function Rows(ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As DataTable
        Return Query(Where, Parameters)
    End Function

    Friend Function RowsOn(ByVal Connection As String, ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As DataTable
        ' The book name itself is the table name here, so no registry lookup is made.
        Return QueryOn(m_BookName, Where, Connection, Nothing, Parameters)
    End Function

    Friend Function Add(ByVal Values As IDictionary(Of String, Object)) As Integer
        ' Returns the new row's identity, read back through SCOPE_IDENTITY.
        Return Insert(Values)
    End Function

    Friend Function AddOn(ByVal Connection As String, ByVal Values As IDictionary(Of String, Object)) As Integer
        Return InsertOn(m_BookName, Values, Connection, Nothing)
    End Function

    Friend Function Change(ByVal Id As Integer, ByVal Values As IDictionary(Of String, Object)) As Integer
        ' Returns the rows written; 0 when no row has this Id.
        Return Update(Id, Values)
    End Function

    Friend Function ChangeOn(ByVal Connection As String, ByVal Id As Integer, ByVal Values As IDictionary(Of String, Object)) As Integer
        Return UpdateOn(m_BookName, Id, Values, Connection, Nothing)
    End Function

    Friend Function Remove(ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As Integer
        ' Where must not be empty, because the base class always puts it after WHERE.
        Return Delete(Where, Parameters)
    End Function

    ''' <summary>
    ''' Uses the base Field rules: strings are trimmed, and a missing column or NULL gives
    ''' DefaultValue.
    ''' </summary>
    Friend Shared Function Value(Of T)(ByVal Row As DataRow, ByVal Column As String, Optional ByVal DefaultValue As T = Nothing) As T
        Return Field(Of T)(Row, Column, DefaultValue)
    End Function
End Class
End Namespace

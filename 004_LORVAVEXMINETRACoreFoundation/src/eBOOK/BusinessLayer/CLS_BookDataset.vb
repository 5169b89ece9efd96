Imports System.Data.SqlClient

Namespace eBook.BusinessLayer
''' <summary>
''' The rows of a book's header table, loaded for editing; Update writes the added, changed and
''' deleted rows back.
''' </summary>
Public Class CLS_BookDataset
    Private ReadOnly m_Adapter As SqlDataAdapter
    Private ReadOnly m_Builder As SqlCommandBuilder

    ''' <summary>
    ''' Loads HeaderTableName, or the header table registered for BookName when it is empty,
    ''' through the system connection.
    ''' </summary>
    Public Sub New(ByVal BookName As String, ByVal HeaderTableName As String)
        Me.New(BookName, HeaderTableName, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal HeaderTableName As String, ByVal ConnectionString As String)
        Me.BookName = BookName
        Dim TableName As String = HeaderTableName
        If String.IsNullOrWhiteSpace(TableName) Then TableName = New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema.", BookName))
        m_Adapter = New SqlDataAdapter("SELECT * FROM " & DataLayer.CLS_MAESTRA.QuoteName(TableName), ConnectionString)
        m_Builder = New SqlCommandBuilder(m_Adapter) With {.QuotePrefix = "[", .QuoteSuffix = "]"}
        HeaderTable = New DataTable(TableName)
        m_Adapter.Fill(HeaderTable)
    End Sub

    Public ReadOnly Property BookName As String
    Public ReadOnly Property HeaderTable As DataTable

    ''' <summary>
    ''' Writes the pending changes of HeaderTable; returns how many rows were written.
    ''' </summary>
    Public Function Update() As Integer
        Return m_Adapter.Update(HeaderTable)
    End Function
End Class
End Namespace

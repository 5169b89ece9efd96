Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.BusinessLayer
''' <summary>
''' The rows of a book's header table, loaded for editing; Update writes the added, changed and
''' deleted rows back, each one by its Id.
''' </summary>
Public Class CLS_BookDataset
    ''' <summary>
    ''' Holds the header table's name, either as passed or as looked up by book name; the same name
    ''' is used to load the rows and to write them back.
    ''' </summary>
    Private ReadOnly m_TableName As String
    Private ReadOnly m_ConnectionString As String

    ''' <summary>
    ''' Loads HeaderTableName, or the header table registered for BookName when it is empty,
    ''' through the system connection.
    ''' </summary>
    Public Sub New(ByVal BookName As String, ByVal HeaderTableName As String)
        ' Takes the connection from the global configuration, so that configuration must already
        ' be loaded when this overload is used.
        Me.New(BookName, HeaderTableName, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    Public Sub New(ByVal BookName As String, ByVal HeaderTableName As String, ByVal ConnectionString As String)
        Me.BookName = BookName
        m_ConnectionString = ConnectionString
        m_TableName = HeaderTableName
        ' A blank HeaderTableName is resolved through CLS_MAESTRA on the same connection; if that
        ' lookup is also blank, the next line throws with the book name.
        If String.IsNullOrWhiteSpace(m_TableName) Then m_TableName = New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(m_TableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema.", BookName))
        ' Loads every column and row of the table; the name goes through QuoteName before it is
        ' put into the SQL text.
        HeaderTable = SqlHelper.ExecuteDatatable("SELECT * FROM " & DataLayer.CLS_MAESTRA.QuoteName(m_TableName), ConnectionString)
        HeaderTable.TableName = m_TableName
        ' Marks every loaded row Unchanged, so Update only sees edits made after construction.
        HeaderTable.AcceptChanges()
    End Sub

    Public ReadOnly Property BookName As String
    Public ReadOnly Property HeaderTable As DataTable

    ''' <summary>
    ''' Writes the pending changes of HeaderTable (a new row gets its Id); returns how many rows
    ''' were written.
    ''' </summary>
    Public Function Update() As Integer
        Dim Key As String = DataLayer.CLS_MAESTRA.KEY_COLUMN
        Dim Table As String = DataLayer.CLS_MAESTRA.QuoteName(m_TableName)
        Dim Written As Integer = 0
        ' An empty filter and sort with this state mask returns only the added, modified and
        ' deleted rows; unchanged rows are skipped.
        For Each Row As DataRow In HeaderTable.Select(String.Empty, String.Empty, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
            Select Case Row.RowState
                Case DataRowState.Deleted
                    ' A deleted row's current values cannot be read, so its key is taken from the
                    ' Original version.
                    Written += SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1} = @id", Table, Key), m_ConnectionString, New SqlParameter("@id", Row(Key, DataRowVersion.Original)))
                Case DataRowState.Added
                    Dim Parameters As New List(Of SqlParameter)
                    Dim Columns As New List(Of String)
                    For Each Column As DataColumn In HeaderTable.Columns
                        ' The key column is left out so the database assigns it, and null columns
                        ' are left out so they get the column default; parameters are numbered
                        ' @p0, @p1 in column order.
                        If String.Equals(Column.ColumnName, Key, StringComparison.OrdinalIgnoreCase) OrElse IsDBNull(Row(Column)) Then Continue For
                        Columns.Add(DataLayer.CLS_MAESTRA.QuoteName(Column.ColumnName))
                        Parameters.Add(New SqlParameter("@p" & Parameters.Count, Row(Column)))
                    Next
                    ' Example: columns Id, Name and Code with Code null build an INSERT of only
                    ' the quoted Name column with value @p0, followed by a SELECT of the new
                    ' identity.
                    Dim NewId As Object = SqlHelper.ExecuteScalar(String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT CAST(SCOPE_IDENTITY() AS INT)", Table, String.Join(", ", Columns),
                                                                                String.Join(", ", Parameters.Select(Function(p) p.ParameterName))), m_ConnectionString, Parameters.ToArray)
                    ' The new Id is copied into the row only when the table has the key column and
                    ' the database returned a value.
                    If HeaderTable.Columns.Contains(Key) AndAlso NewId IsNot Nothing AndAlso Not IsDBNull(NewId) Then Row(Key) = NewId
                    ' Each insert counts as one row, whatever the statement reports.
                    Written += 1
                Case DataRowState.Modified
                    Dim Parameters As New List(Of SqlParameter)
                    Dim Sets As New List(Of String)
                    For Each Column As DataColumn In HeaderTable.Columns
                        ' Unlike the insert, null columns are kept, so an update can set a column
                        ' to NULL.
                        If String.Equals(Column.ColumnName, Key, StringComparison.OrdinalIgnoreCase) Then Continue For
                        Sets.Add(DataLayer.CLS_MAESTRA.QuoteName(Column.ColumnName) & " = @p" & Parameters.Count)
                        Parameters.Add(New SqlParameter("@p" & Parameters.Count, Row(Column)))
                    Next
                    ' The row is matched by the key's current value, which the SET list never
                    ' changes.
                    Parameters.Add(New SqlParameter("@id", Row(Key)))
                    Written += SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} WHERE {2} = @id", Table, String.Join(", ", Sets), Key), m_ConnectionString, Parameters.ToArray)
            End Select
        Next
        ' This is reached only if every statement succeeded; it leaves all rows Unchanged and
        ' removes the deleted ones, so a second Update writes nothing.
        HeaderTable.AcceptChanges()
        Return Written
    End Function
End Class
End Namespace

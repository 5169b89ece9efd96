Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' Reads and writes the header table of one internal book, whose key column is Id. The table is
''' the one registered for BookName; the overloads that take a connection string or a transaction
''' work on a database without the book registry (DbMinetra), where the table bears the book name.
''' </summary>
Public MustInherit Class CLS_InternalBookDAL

    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' Name of the internal book this object reads and writes.
    ''' </summary>
    Protected MustOverride ReadOnly Property BookName As String

    ''' <summary>
    ''' The registered header table of the book; throws when the book does not exist.
    ''' </summary>
    Protected Function HeaderTable() As String
        Dim Name As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(Name) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema.", BookName))
        Return Name
    End Function

    ''' <summary>
    ''' Rows of the book that meet Where (all rows when it is empty), in Id order.
    ''' </summary>
    Protected Function Query(ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As DataTable
        Return QueryOn(HeaderTable(), Where, ConnectionString, Nothing, Parameters)
    End Function

    Protected Function QueryOn(ByVal Table As String, ByVal Where As String, ByVal Connection As String, ByVal Transaction As SqlTransaction, ByVal ParamArray Parameters() As SqlParameter) As DataTable
        Dim Sql As String = "SELECT * FROM " & CLS_MAESTRA.QuoteName(Table)
        If Not String.IsNullOrWhiteSpace(Where) Then Sql &= " WHERE " & Where
        Sql &= " ORDER BY " & CLS_MAESTRA.KEY_COLUMN
        If Transaction IsNot Nothing Then Return SqlHelper.ExecuteDatatable(Sql, Transaction.Connection, Transaction, Parameters)
        Return SqlHelper.ExecuteDatatable(Sql, Connection, Parameters)
    End Function

    ''' <summary>
    ''' Id of the first row that meets Where, or 0.
    ''' </summary>
    Protected Function FirstId(ByVal Table As DataTable) As Integer
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return 0
        Return CInt(Table.Rows(0)(CLS_MAESTRA.KEY_COLUMN))
    End Function

    Protected Function Insert(ByVal Values As IDictionary(Of String, Object)) As Integer
        Return InsertOn(HeaderTable(), Values, ConnectionString, Nothing)
    End Function

    ''' <summary>
    ''' Inserts one row with Values (column, value) and returns its Id.
    ''' </summary>
    Protected Function InsertOn(ByVal Table As String, ByVal Values As IDictionary(Of String, Object), ByVal Connection As String, ByVal Transaction As SqlTransaction) As Integer
        Dim Parameters As List(Of SqlParameter) = ToParameters(Values)
        Dim Sql As String = String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT CAST(SCOPE_IDENTITY() AS INT)", CLS_MAESTRA.QuoteName(Table),
                                          String.Join(", ", Values.Keys.Select(Function(k) CLS_MAESTRA.QuoteName(k))), String.Join(", ", Parameters.Select(Function(p) p.ParameterName)))
        If Transaction IsNot Nothing Then Return CInt(SqlHelper.ExecuteDatatable(Sql, Transaction.Connection, Transaction, Parameters.ToArray).Rows(0)(0))
        Return CInt(SqlHelper.ExecuteScalar(Sql, Connection, Parameters.ToArray))
    End Function

    Protected Function Update(ByVal Id As Integer, ByVal Values As IDictionary(Of String, Object)) As Integer
        Return UpdateOn(HeaderTable(), Id, Values, ConnectionString, Nothing)
    End Function

    ''' <summary>
    ''' Writes Values into row Id; returns the rows written.
    ''' </summary>
    Protected Function UpdateOn(ByVal Table As String, ByVal Id As Integer, ByVal Values As IDictionary(Of String, Object), ByVal Connection As String, ByVal Transaction As SqlTransaction) As Integer
        Dim Parameters As List(Of SqlParameter) = ToParameters(Values)
        Dim Sets As New List(Of String)
        Dim i As Integer = 0
        For Each Column As String In Values.Keys
            Sets.Add(CLS_MAESTRA.QuoteName(Column) & " = " & Parameters(i).ParameterName)
            i += 1
        Next
        Parameters.Add(New SqlParameter("@id", Id))
        Dim Sql As String = String.Format("UPDATE {0} SET {1} WHERE {2} = @id", CLS_MAESTRA.QuoteName(Table), String.Join(", ", Sets), CLS_MAESTRA.KEY_COLUMN)
        If Transaction IsNot Nothing Then Return SqlHelper.ExecuteNonQuery(Sql, Transaction.Connection, Transaction, 0, Parameters.ToArray)
        Return SqlHelper.ExecuteNonQuery(Sql, Connection, Parameters.ToArray)
    End Function

    Protected Function Delete(ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As Integer
        Return SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1}", CLS_MAESTRA.QuoteName(HeaderTable()), Where), ConnectionString, Parameters)
    End Function

    Private Shared Function ToParameters(ByVal Values As IDictionary(Of String, Object)) As List(Of SqlParameter)
        Dim Result As New List(Of SqlParameter)
        For Each Value As Object In Values.Values
            Result.Add(New SqlParameter("@p" & Result.Count, If(Value, DBNull.Value)))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The value of Column in Row converted to T, or DefaultValue when the row lacks the column or
    ''' holds NULL.
    ''' </summary>
    Protected Shared Function Field(Of T)(ByVal Row As DataRow, ByVal Column As String, Optional ByVal DefaultValue As T = Nothing) As T
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return DefaultValue
        Dim Value As Object = Row(Column)
        If GetType(T) Is GetType(String) Then Return CType(CObj(CStr(Value).Trim), T)
        If GetType(T) Is GetType(Boolean) AndAlso TypeOf Value Is String Then Return CType(CObj("S1TY".Contains(CStr(Value).Trim.ToUpperInvariant.FirstOrDefault)), T)
        Return CType(Convert.ChangeType(Value, GetType(T)), T)
    End Function
End Class
End Namespace

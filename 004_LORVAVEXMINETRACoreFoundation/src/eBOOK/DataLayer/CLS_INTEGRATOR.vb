Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.DataLayer
''' <summary>
''' Reads and writes the header rows of a book on behalf of the integrator.
''' </summary>
Public Class CLS_INTEGRATOR
    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' Id of the first header row of book BookName that meets Filter (a SQL condition on the header
    ''' columns), or 0.
    ''' </summary>
    Public Function GetDocumentId(ByVal BookName As String, ByVal Filter As String) As Integer
        Dim Sql As String = String.Format("SELECT TOP 1 {0} FROM {1}", CLS_MAESTRA.KEY_COLUMN, CLS_MAESTRA.QuoteName(HeaderTable(BookName)))
        If Not String.IsNullOrWhiteSpace(Filter) Then Sql &= " WHERE " & Filter
        Dim Value As Object = SqlHelper.ExecuteScalar(Sql & " ORDER BY " & CLS_MAESTRA.KEY_COLUMN, ConnectionString)
        If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
        Return CInt(Value)
    End Function

    ''' <summary>
    ''' Writes the rows of Values into the header table of book BookName: a row whose Id column
    ''' holds an Id updates that document with its other columns, any other row is inserted.
    ''' </summary>
    Public Sub SaveRelationalFieldValue(ByVal BookName As String, ByVal Values As DataTable)
        If Values Is Nothing OrElse Values.Rows.Count = 0 Then Return
        Dim Table As String = CLS_MAESTRA.QuoteName(HeaderTable(BookName))
        Dim Columns As New List(Of DataColumn)
        For Each Column As DataColumn In Values.Columns
            If Not String.Equals(Column.ColumnName, CLS_MAESTRA.KEY_COLUMN, StringComparison.OrdinalIgnoreCase) Then Columns.Add(Column)
        Next
        If Columns.Count = 0 Then Return
        Dim HasKey As Boolean = Values.Columns.Contains(CLS_MAESTRA.KEY_COLUMN)
        For Each Row As DataRow In Values.Rows
            If Row.RowState = DataRowState.Deleted Then Continue For
            Dim Parameters As New List(Of SqlParameter)
            For Each Column As DataColumn In Columns
                Parameters.Add(New SqlParameter("@p" & Parameters.Count, Row(Column)))
            Next
            If HasKey AndAlso Not IsDBNull(Row(CLS_MAESTRA.KEY_COLUMN)) AndAlso CInt(Row(CLS_MAESTRA.KEY_COLUMN)) > 0 Then
                Dim Sets As New List(Of String)
                For i As Integer = 0 To Columns.Count - 1
                    Sets.Add(CLS_MAESTRA.QuoteName(Columns(i).ColumnName) & " = @p" & i)
                Next
                Parameters.Add(New SqlParameter("@id", Row(CLS_MAESTRA.KEY_COLUMN)))
                SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} WHERE {2} = @id", Table, String.Join(", ", Sets), CLS_MAESTRA.KEY_COLUMN), ConnectionString, Parameters.ToArray)
            Else
                SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", Table, String.Join(", ", Columns.Select(Function(c) CLS_MAESTRA.QuoteName(c.ColumnName))),
                                                        String.Join(", ", Parameters.Select(Function(p) p.ParameterName))), ConnectionString, Parameters.ToArray)
            End If
        Next
    End Sub

    Private Function HeaderTable(ByVal BookName As String) As String
        Dim Name As String = New CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        If String.IsNullOrWhiteSpace(Name) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema.", BookName))
        Return Name
    End Function
End Class
End Namespace

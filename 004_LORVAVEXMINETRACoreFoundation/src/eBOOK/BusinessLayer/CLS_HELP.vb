Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.BusinessLayer
''' <summary>
''' The help definitions (table TABEST) that the book fields point at through their HelpId.
''' </summary>
Public Class CLS_HELP
    Public Const TABLE_NAME As String = "TABEST"

    Public Sub New()
        ' Without a global configuration, ConnectionString stays Nothing until a caller sets it.
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' Help definitions equal to the values set in Help (Id, Code, Description, TableName); unset
    ''' values do not filter.
    ''' </summary>
    Public Function FindBy(ByVal Help As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
        ' Conditions and Values grow together, with each condition naming the parameter added
        ' beside it.
        Dim Conditions As New List(Of String)
        Dim Values As New List(Of SqlParameter)
        If Help IsNot Nothing Then
            ' Id filters only when it is positive, so 0 matches any Id; each text filter is used
            ' only when it is not blank and is compared after Trim.
            If Help.Id > 0 Then Conditions.Add(CLS_TabEstInfo.FieldName.Id & " = @id") : Values.Add(New SqlParameter("@id", Help.Id))
            ' Example: Code " AB " with TableName "T" and the other values unset gives a WHERE on
            ' the code and table columns, with @code = "AB" and @table = "T".
            If Not String.IsNullOrWhiteSpace(Help.Code) Then Conditions.Add(CLS_TabEstInfo.FieldName.Code & " = @code") : Values.Add(New SqlParameter("@code", Help.Code.Trim))
            If Not String.IsNullOrWhiteSpace(Help.Description) Then Conditions.Add(CLS_TabEstInfo.FieldName.Description & " = @desc") : Values.Add(New SqlParameter("@desc", Help.Description.Trim))
            If Not String.IsNullOrWhiteSpace(Help.TableName) Then Conditions.Add(CLS_TabEstInfo.FieldName.TableName & " = @table") : Values.Add(New SqlParameter("@table", Help.TableName.Trim))
        End If
        ' A Nothing Help, or one with no values set, returns every row.
        Dim Sql As String = "SELECT * FROM " & TABLE_NAME
        If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
        ' Rows are ordered by Id, so repeated calls list the matches in the same order.
        Dim Table As DataTable = SqlHelper.ExecuteDatatable(Sql & " ORDER BY " & CLS_TabEstInfo.FieldName.Id, ConnectionString, Values.ToArray)
        Dim Result As New List(Of CLS_TabEstInfo)
        ' A Nothing table gives an empty list, so callers never get Nothing back.
        If Table Is Nothing Then Return Result
        For Each Row As DataRow In Table.Rows
            ' A DBNull text column becomes an empty string and any other value is trimmed, so
            ' every text property of the results is non-null; Id is converted without a null
            ' check.
            Dim Text = Function(Column As String) If(IsDBNull(Row(Column)), String.Empty, CStr(Row(Column)).Trim)
            Result.Add(New CLS_TabEstInfo With {.Id = CInt(Row(CLS_TabEstInfo.FieldName.Id)), .Code = Text(CLS_TabEstInfo.FieldName.Code), .Description = Text(CLS_TabEstInfo.FieldName.Description),
                                                .TableName = Text(CLS_TabEstInfo.FieldName.TableName), .Field1 = Text(CLS_TabEstInfo.FieldName.Field1), .Field2 = Text(CLS_TabEstInfo.FieldName.Field2),
                                                .Field3 = Text(CLS_TabEstInfo.FieldName.Field3), .Header1 = Text(CLS_TabEstInfo.FieldName.Header1), .Header2 = Text(CLS_TabEstInfo.FieldName.Header2),
                                                .Header3 = Text(CLS_TabEstInfo.FieldName.Header3)})
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Stores Help (a new one when its Id is 0) and returns its Id. Help needs a code and a table.
    ''' </summary>
    Public Function Save(ByVal Help As CLS_TabEstInfo) As Integer
        If Help Is Nothing Then Throw New ArgumentNullException("Help")
        ' Code and table are required because the insert stores them and FindBy filters on them.
        If String.IsNullOrWhiteSpace(Help.Code) Then Throw New Exception("La ayuda no tiene código.")
        If String.IsNullOrWhiteSpace(Help.TableName) Then Throw New Exception("La ayuda no tiene tabla.")
        ' Code and TableName are stored trimmed; the other texts are stored as given, with Nothing
        ' saved as an empty string. @id comes last so that Take(9) leaves it out of the insert.
        Dim Values As SqlParameter() = {New SqlParameter("@code", Help.Code.Trim), New SqlParameter("@desc", If(Help.Description, String.Empty)), New SqlParameter("@table", Help.TableName.Trim),
                                        New SqlParameter("@f1", If(Help.Field1, String.Empty)), New SqlParameter("@f2", If(Help.Field2, String.Empty)), New SqlParameter("@f3", If(Help.Field3, String.Empty)),
                                        New SqlParameter("@h1", If(Help.Header1, String.Empty)), New SqlParameter("@h2", If(Help.Header2, String.Empty)), New SqlParameter("@h3", If(Help.Header3, String.Empty)),
                                        New SqlParameter("@id", Help.Id)}
        ' An Id of 0 or less means a new record; any positive Id is updated in place, and if no
        ' row has that Id, nothing changes and the same Id is still returned.
        If Help.Id <= 0 Then
            ' SCOPE_IDENTITY returns a decimal, which CInt converts; the new Id is also written
            ' back into the caller's Help.
            Help.Id = CInt(SqlHelper.ExecuteScalar(String.Format("INSERT INTO {0} ({1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}) VALUES (@code, @desc, @table, @f1, @f2, @f3, @h1, @h2, @h3); SELECT SCOPE_IDENTITY()",
                                                                 TABLE_NAME, CLS_TabEstInfo.FieldName.Code, CLS_TabEstInfo.FieldName.Description, CLS_TabEstInfo.FieldName.TableName,
                                                                 CLS_TabEstInfo.FieldName.Field1, CLS_TabEstInfo.FieldName.Field2, CLS_TabEstInfo.FieldName.Field3,
                                                                 CLS_TabEstInfo.FieldName.Header1, CLS_TabEstInfo.FieldName.Header2, CLS_TabEstInfo.FieldName.Header3), ConnectionString, Values.Take(9).ToArray))
        Else
            ' Uses all ten parameters, with @id only in the WHERE clause.
            SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} = @code, {2} = @desc, {3} = @table, {4} = @f1, {5} = @f2, {6} = @f3, {7} = @h1, {8} = @h2, {9} = @h3 WHERE {10} = @id",
                                                    TABLE_NAME, CLS_TabEstInfo.FieldName.Code, CLS_TabEstInfo.FieldName.Description, CLS_TabEstInfo.FieldName.TableName,
                                                    CLS_TabEstInfo.FieldName.Field1, CLS_TabEstInfo.FieldName.Field2, CLS_TabEstInfo.FieldName.Field3,
                                                    CLS_TabEstInfo.FieldName.Header1, CLS_TabEstInfo.FieldName.Header2, CLS_TabEstInfo.FieldName.Header3, CLS_TabEstInfo.FieldName.Id), ConnectionString, Values)
        End If
        Return Help.Id
    End Function
End Class
End Namespace

Imports System.Data.SqlClient

Namespace DataAccess.SQL
Public Class SQLDisconectedSchema
    ''' <summary>
    ''' True when a base table or view of that name exists in the connection's database.
    ''' </summary>
    Public Shared Function TableExists(ByVal TableName As String, ByVal ConnectionString As String) As Boolean
        Dim count = SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @NAME",
                                            ConnectionString, New SqlParameter("@NAME", TableName))
        Return Convert.ToInt32(count) > 0
    End Function
End Class
End Namespace

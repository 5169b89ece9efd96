Namespace DataAccess.SQL
Public Class SQLFunctions
    ''' <summary>
    ''' The name the SQL Server instance reports for itself (machine\instance for a named
    ''' instance).
    ''' </summary>
    Public Shared Function GetSQLServerName(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As String
        Dim name = SqlHelper.ExecuteScalar("SELECT CONVERT(NVARCHAR(256), SERVERPROPERTY('ServerName'))",
                                           SqlHelper.BuildSQLConnectionString(Server, UserName, Password, Database))
        Return If(name Is Nothing OrElse name Is DBNull.Value, String.Empty, CStr(name))
    End Function
End Class
End Namespace

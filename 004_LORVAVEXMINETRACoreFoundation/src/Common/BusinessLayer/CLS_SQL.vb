Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports System.Data.Sql

Namespace Common.BusinessLayer
Public Class CLS_SQL

    Public Shared Function TableExists(ByVal TableName As String, ByVal ConnectionString As String) As Boolean
        Return PROCNASA.DataAccess.SQL.SQLDisconectedSchema.TableExists(TableName, ConnectionString)
    End Function

    Public Shared Function CreateDatabase(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
        Return PROCNASA.DataAccess.SqlHelper.CreateDatabase(Server, UserName, Password, Database)
    End Function

    ''' <summary>
    ''' Compares the first Environment.MachineName.Length characters of the server name, ignoring
    ''' case, when the server name ends there or continues with "\" and an instance name.
    ''' Machine "PC01" and server "pc01\SQLEXPRESS" give "pc01", so the result is
    ''' True.
    ''' </summary>
    Public Shared Function MachineIsDatabaseServer(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
        Dim machine As String = Environment.MachineName
        Dim dbserver As String = PROCNASA.DataAccess.SQL.SQLFunctions.GetSQLServerName(Server, UserName, Password, Database)
        If dbserver.Length >= machine.Length Then
            If dbserver.Length > machine.Length AndAlso dbserver.Chars(machine.Length) <> "\"c Then
                Return False
            End If
            dbserver = dbserver.Substring(0, machine.Length)
        Else
            ' A server name shorter than the machine name can never match, so it returns False
            ' before any comparison.
            Return False
        End If
        If (String.Compare(machine, dbserver, True) <> 0) Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
End Namespace

Imports System.Data.SqlClient
Imports System.Net.Sockets

Namespace DataAccess
''' <summary>
''' Thin helpers over System.Data.SqlClient. The Execute methods open their own connection when
''' given a connection string, or run on the caller's connection and transaction, and let
''' database errors propagate; the Verify methods answer False instead.
''' </summary>
Public Class SqlHelper

    Private Shared Function NewCommand(ByVal Sql As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ByVal Parameters As SqlParameter()) As SqlCommand
        Dim command As New SqlCommand(Sql, Connection, Transaction)
        If Parameters IsNot Nothing Then
            For Each parameter In Parameters
                If parameter.Value Is Nothing Then parameter.Value = DBNull.Value
                command.Parameters.Add(parameter)
            Next
        End If
        Return command
    End Function

    Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal ConnectionString As String, ByVal ParamArray Parameters As SqlParameter()) As Integer
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Using command = NewCommand(Sql, connection, Nothing, Parameters)
                Return command.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs on the caller's connection and transaction; a Timeout of 0 waits without limit.
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal Sql As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ByVal Timeout As Integer, ByVal ParamArray Parameters As SqlParameter()) As Integer
        Using command = NewCommand(Sql, Connection, Transaction, Parameters)
            command.CommandTimeout = Timeout
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Public Shared Function ExecuteScalar(ByVal Sql As String, ByVal ConnectionString As String, ByVal ParamArray Parameters As SqlParameter()) As Object
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Using command = NewCommand(Sql, connection, Nothing, Parameters)
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Shared Function ExecuteDatatable(ByVal Sql As String, ByVal ConnectionString As String, ByVal ParamArray Parameters As SqlParameter()) As DataTable
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Return ExecuteDatatable(Sql, connection, Nothing, Parameters)
        End Using
    End Function

    Public Shared Function ExecuteDatatable(ByVal Sql As String, ByVal Connection As SqlConnection, ByVal Transaction As SqlTransaction, ByVal ParamArray Parameters As SqlParameter()) As DataTable
        Using command = NewCommand(Sql, Connection, Transaction, Parameters)
            Using adapter As New SqlDataAdapter(command)
                Dim table As New DataTable
                adapter.Fill(table)
                Return table
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs a stored procedure; each entry of Parameters becomes a parameter named after its key
    ''' (an @ is added when missing). Every result set becomes a table of the data set.
    ''' </summary>
    Public Shared Function GetDataSetFromStoredProcedure(ByVal ProcedureName As String, ByVal Parameters As Hashtable, ByVal ConnectionString As String, ByVal Timeout As Integer) As DataSet
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Using command As New SqlCommand(ProcedureName, connection)
                command.CommandType = CommandType.StoredProcedure
                command.CommandTimeout = Timeout
                If Parameters IsNot Nothing Then
                    For Each entry As DictionaryEntry In Parameters
                        Dim name As String = CStr(entry.Key)
                        If Not name.StartsWith("@") Then name = "@" & name
                        command.Parameters.AddWithValue(name, If(entry.Value, DBNull.Value))
                    Next
                End If
                Using adapter As New SqlDataAdapter(command)
                    Dim result As New DataSet
                    adapter.Fill(result)
                    Return result
                End Using
            End Using
        End Using
    End Function

    Public Shared Function BuildSQLConnectionString(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As String
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = If(Server, String.Empty)
        builder.InitialCatalog = If(Database, String.Empty)
        builder.UserID = If(UserName, String.Empty)
        builder.Password = If(Password, String.Empty)
        Return builder.ConnectionString
    End Function

    ''' <summary>
    ''' True when a connection opens; any failure, including a malformed string, gives False.
    ''' </summary>
    Public Shared Function VerifyDatabaseConnection(ByVal ConnectionString As String) As Boolean
        If String.IsNullOrWhiteSpace(ConnectionString) Then Return False
        Try
            Using connection As New SqlConnection(ConnectionString)
                connection.Open()
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function VerifyDatabaseConnection(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
        Return VerifyDatabaseConnection(BuildSQLConnectionString(Server, UserName, Password, Database))
    End Function

    Public Shared Function VerifyDatabaseConnectionWithWindowsAuth(ByVal Server As String, ByVal Database As String) As Boolean
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = If(Server, String.Empty)
        builder.InitialCatalog = If(Database, String.Empty)
        builder.IntegratedSecurity = True
        Return VerifyDatabaseConnection(builder.ConnectionString)
    End Function

    ''' <summary>
    ''' True when a TCP connection to the server's SQL port opens within TimeoutSeconds. The port
    ''' is the one after a comma ("host,1450"), otherwise 1433; a "tcp:" prefix and an instance
    ''' name ("host\SQLEXPRESS") are ignored.
    ''' </summary>
    Public Shared Function IsHostAvailable(ByVal Server As String, ByVal TimeoutSeconds As Integer) As Boolean
        If String.IsNullOrWhiteSpace(Server) Then Return False
        Dim host As String = Server.Trim()
        If host.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) Then host = host.Substring(4)
        Dim port As Integer = 1433
        Dim comma As Integer = host.IndexOf(","c)
        If comma >= 0 Then
            If Not Integer.TryParse(host.Substring(comma + 1).Trim(), port) Then Return False
            host = host.Substring(0, comma)
        End If
        Dim slash As Integer = host.IndexOf("\"c)
        If slash >= 0 Then host = host.Substring(0, slash)
        host = host.Trim()
        If host = "." OrElse host.Equals("(local)", StringComparison.OrdinalIgnoreCase) Then host = "localhost"
        Try
            Using client As New TcpClient
                Dim attempt = client.BeginConnect(host, port, Nothing, Nothing)
                If Not attempt.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(Math.Max(TimeoutSeconds, 1))) Then Return False
                client.EndConnect(attempt)
                Return client.Connected
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the database on the server unless it already exists. Returns True when it exists
    ''' afterwards.
    ''' </summary>
    Public Shared Function CreateDatabase(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As Boolean
        Dim master As String = BuildSQLConnectionString(Server, UserName, Password, "master")
        ExecuteNonQuery("IF DB_ID(@NAME) IS NULL BEGIN DECLARE @SQL NVARCHAR(400) = N'CREATE DATABASE ' + QUOTENAME(@NAME); EXEC (@SQL) END",
                        master, New SqlParameter("@NAME", Database))
        Return ExecuteScalar("SELECT DB_ID(@NAME)", master, New SqlParameter("@NAME", Database)) IsNot DBNull.Value
    End Function

    ''' <summary>
    ''' Finish time of the database's last backup, read from msdb through the system connection;
    ''' Date.MinValue when it was never backed up.
    ''' </summary>
    Public Shared Function VerifyLastBackup(ByVal Database As String) As Date
        Dim result = ExecuteScalar("SELECT MAX(backup_finish_date) FROM msdb.dbo.backupset WHERE database_name = @NAME",
                                   [GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@NAME", Database))
        If result Is Nothing OrElse result Is DBNull.Value Then Return Date.MinValue
        Return CDate(result)
    End Function

End Class
End Namespace

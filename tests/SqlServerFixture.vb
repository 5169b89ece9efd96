Imports System.Data.SqlClient
Imports System.IO
Imports SqlServerStandIn
Imports Xunit

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) on a free port of 127.0.0.1, with its
''' databases in a folder of its own, for the test classes of the "SQL Server" collection.
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Public ReadOnly Server As TdsListener

    Public Sub New()
        Server = New TdsListener(Path.Combine(Path.GetTempPath(), "sqlserver-standin-" & Guid.NewGuid().ToString("N")))
        Server.Start(0)
    End Sub

    ''' <summary>Creates a database through SqlClient, as the code does, and gives its connection string.</summary>
    Public Function CreateDatabase(ByVal name As String) As String
        Using connection As New SqlConnection(Server.ConnectionString("master"))
            connection.Open()
            Using command As New SqlCommand("CREATE DATABASE [" & name & "]", connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return Server.ConnectionString(name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlConnection.ClearAllPools()
        Server.Stop()
        Directory.Delete(Server.DataFolder, True)
    End Sub

End Class

<CollectionDefinition("SQL Server")>
Public Class SqlServerCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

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

    ''' <summary>
    ''' Creates a project database and applies its schema script (eBook, Pass, Welravia or
    ''' DbMinetra), the one CoreFoundation carries for it; gives the connection string.
    ''' </summary>
    Public Function CreateProjectDatabase(ByVal name As String, ByVal script As String) As String
        Dim connectionString = CreateDatabase(name)
        RunScript(connectionString, script)
        Return connectionString
    End Function

    ''' <summary>A password database whose user "ana" (AR, Ana Ruiz, level 1) has the password "s3creto".</summary>
    Public Function PasswordDatabase(ByVal name As String) As String
        Dim connectionString = CreateProjectDatabase(name, "Pass")
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO USUARIO (CVEUSU, NOMBRE, LOGIN, PASS, NIVELUS) VALUES ('AR', 'Ana Ruiz', 'ana', @PASS, 1)", connectionString,
                                                             New SqlParameter("@PASS", LORVAVEX.EVRERA.Funciones.Codifica_("s3creto")))
        Return connectionString
    End Function

    Public Shared Function SchemaScript(ByVal script As String) As String
        Dim coreFoundation = GetType(LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo).Assembly
        Using reader As New StreamReader(coreFoundation.GetManifestResourceStream("LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.Scripts." & script & ".sql"))
            Return reader.ReadToEnd()
        End Using
    End Function

    Public Shared Sub RunScript(ByVal connectionString As String, ByVal script As String)
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using command As New SqlCommand(SchemaScript(script), connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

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

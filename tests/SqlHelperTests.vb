Imports System.Net
Imports System.Net.Sockets
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit

Public Class SqlHelperTests
    <Fact>
    Public Sub IsHostAvailableOpensTheServersPort()
        ' Port 0 lets the OS pick a free port, which is then read back from LocalEndpoint.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        Try
            ' The data source has a tcp: prefix and an instance name ahead of ",port"; the port
            ' after the comma is expected to be the one probed.
            Assert.True(SqlHelper.IsHostAvailable("tcp:127.0.0.1\SQLEXPRESS," & port, 2))
        Finally
            listener.Stop()
        End Try
        ' After Stop nothing listens on the port, so the same port is expected to report
        ' unavailable.
        Assert.False(SqlHelper.IsHostAvailable("127.0.0.1," & port, 1))
    End Sub

    <Fact>
    Public Sub VerifyDatabaseConnectionAnswersFalseInsteadOfThrowing()
        Assert.False(SqlHelper.VerifyDatabaseConnection("not a connection string"))
    End Sub
End Class

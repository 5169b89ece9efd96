' Stand-in for Microsoft SQL Server: listens for TDS on 127.0.0.1 and serves each connection with a
' TdsSession, which runs its T-SQL in SQLite (one file per database name in the data folder).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class TdsListener

    Private ReadOnly _dataFolder As String
    Private _listener As TcpListener
    Private ReadOnly _clients As New List(Of TcpClient)

    Public Sub New(ByVal dataFolder As String)
        _dataFolder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(_dataFolder)
    End Sub

    ''' <summary>The port listened on; after Start(0), the free port that was taken.</summary>
    Public ReadOnly Property Port As Integer

    Public ReadOnly Property DataFolder As String
        Get
            Return _dataFolder
        End Get
    End Property

    ''' <summary>Listens on 127.0.0.1:port; port 0 takes a free port.</summary>
    Public Sub Start(ByVal port As Integer)
        _listener = New TcpListener(IPAddress.Loopback, port)
        _listener.Start()
        _Port = CType(_listener.LocalEndpoint, IPEndPoint).Port
        Dim acceptThread As New Thread(AddressOf AcceptLoop)
        acceptThread.IsBackground = True
        acceptThread.Start()
    End Sub

    Public Sub [Stop]()
        If _listener IsNot Nothing Then _listener.Stop()
        SyncLock _clients
            For Each client In _clients
                client.Close()
            Next
            _clients.Clear()
        End SyncLock
    End Sub

    ''' <summary>A SqlClient connection string for a database of this server (SQL authentication, no encryption).</summary>
    Public Function ConnectionString(ByVal database As String) As String
        Return String.Format("Data Source=127.0.0.1,{0};Initial Catalog={1};User ID=sa;Password=sa;Encrypt=False", Port, database)
    End Function

    Private Sub AcceptLoop()
        Do
            Dim client As TcpClient
            Try
                client = _listener.AcceptTcpClient()
            Catch ex As SocketException
                Return
            Catch ex As ObjectDisposedException
                Return
            Catch ex As InvalidOperationException
                Return
            End Try
            client.NoDelay = True
            SyncLock _clients
                _clients.Add(client)
            End SyncLock
            Dim session As New TdsSession(client, _dataFolder)
            Dim sessionThread As New Thread(Sub()
                                                session.Run()
                                                SyncLock _clients
                                                    _clients.Remove(client)
                                                End SyncLock
                                            End Sub)
            sessionThread.IsBackground = True
            sessionThread.Start()
        Loop
    End Sub

End Class

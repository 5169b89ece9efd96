' Stand-in for Microsoft SQL Server: the program that runs the TDS listener.
'   mono SqlServerStandIn.exe <port> <dataFolder>
Imports System.Threading

Module Program

    Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServerStandIn.exe <port> <dataFolder>")
            Environment.Exit(2)
        End If
        Dim listener As New TdsListener(args(1))
        listener.Start(CInt(args(0)))
        Console.WriteLine("SQL Server stand-in on 127.0.0.1,{0}; databases in {1}", listener.Port, listener.DataFolder)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module

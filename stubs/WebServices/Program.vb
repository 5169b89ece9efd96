' Stand-in, not the real services: runs StandInServer as a program,
' mono WebServicesStandIn.exe <port> <dataFolder>, until the process is ended.
Module Program
    Sub Main(ByVal args As String())
        If args.Length <> 2 Then
            Console.Error.WriteLine("usage: mono WebServicesStandIn.exe <port> <dataFolder>")
            Environment.Exit(2)
        End If
        Dim server As New StandInServer(Integer.Parse(args(0)), args(1))
        server.Start()
        Console.WriteLine("Web services stand-in on http://127.0.0.1:{0}/, data in {1}", server.Port, server.DataFolder)
        For Each path As String In server.Paths
            Console.WriteLine("  {0}", path)
        Next
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

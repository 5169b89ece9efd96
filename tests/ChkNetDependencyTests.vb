Imports System.Collections.Concurrent
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports WebServicesStandIn
Imports Xunit

''' <summary>
''' The installer's dependency rule: a version whose installation rules name another satellite
''' (Accion 1) can be installed only when that satellite is active in the project. The products
''' service is the stand-in on a port of its own; the project database is the SQL Server stand-in.
''' </summary>
<Collection("SQL Server")>
Public Class ChkNetDependencyTests

    Friend Const ProductsUrlSetting As String = "CHK_NETWinForms_v5_1_ProductsService_Service"
    ''' <summary>
    ''' Shared by every class in the "SQL Server" collection; xUnit hands it to the constructor.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub ASatelliteNamedByTheRulesMustBeActiveBeforeInstalling()
        Dim port As Integer = FreePort()
        ' A new folder per run, named with a GUID, so product files of other runs never reach this
        ' server; Finally deletes it.
        Dim server As New StandInServer(port, Path.Combine(Path.GetTempPath(), "chknet-deps-" & Guid.NewGuid().ToString("N")))
        Dim settings = ProductsSettings()
        ' Both the URL and GLOBAL.CONFIG are process-wide, so they are saved here and restored
        ' whether the test passes or fails.
        Dim previousUrl = settings(ProductsUrlSetting)
        Dim previousConfig As CLS_Config99 = [GLOBAL].CONFIG
        Try
            File.WriteAllText(Path.Combine(server.DataFolder, "products", "GISOIL.xml"),
                "<Producto Nombre=""GISOIL"" Descripcion=""Campos"" Exe=""GISOIL.exe"">" &
                "<Version Numero=""2.0.0.0"" Fecha=""2024-01-31"" UrlDescarga=""http://127.0.0.1/GISOIL.zip""><Regla Accion=""1"" Parametros="" AINS ""/></Version></Producto>")
            server.Start()
            settings(ProductsUrlSetting) = String.Format("http://127.0.0.1:{0}/ProductsService.asmx", port)
            ' A fresh project database for each run, with an 8-character random suffix, so its
            ' SATELLITES table starts without AINS.
            Dim connectionString As String = _sql.CreateProjectDatabase("Deps" & Guid.NewGuid().ToString("N").Substring(0, 8), "eBook")
            ' The dependency check looks up satellites through GLOBAL.CONFIG's
            ' SystemConnectionString, so it must name the new database before DependencyStep runs.
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = connectionString}

            ' First pass: AINS is not in the project, so the Dependence step ends in _Error and
            ' the report names the satellite that is missing.
            Dim missing = DependencyStep("GISOIL", "2.0.0.0")
            Assert.Equal(CLS_Process.StatusStepType._Error, missing.Status)
            Assert.Equal("AINS", missing.ProductName)

            Using connection As New SqlConnection(connectionString)
                connection.Open()
                ' Adds AINS as an active satellite (IsActive = 1). After this the same check as
                ' before must end in _Completed.
                Using command As New SqlCommand("INSERT INTO SATELLITES (ProgramCode, Version, IsActive) VALUES (@ProgramCode, @Version, 1)", connection)
                    command.Parameters.AddWithValue("@ProgramCode", "AINS")
                    command.Parameters.AddWithValue("@Version", "1.0.0.0")
                    command.ExecuteNonQuery()
                End Using
            End Using
            Assert.Equal(CLS_Process.StatusStepType._Completed, DependencyStep("GISOIL", "2.0.0.0").Status)
        Finally
            ' Restores the shared state before stopping the server, so later tests never see a URL
            ' that points at a dead port.
            [GLOBAL].CONFIG = previousConfig
            settings(ProductsUrlSetting) = previousUrl
            server.Stop()
            Directory.Delete(server.DataFolder, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the dependency check and gives its last report of the Dependence step (the callback
    ''' posts it to the thread pool).
    ''' </summary>
    Private Shared Function DependencyStep(ByVal satellite As String, ByVal version As String) As CLS_SatelliteInstaller.StatusVerifyStep
        ' The callback fires on a thread-pool thread, so reports go through a thread-safe queue
        ' that the test thread can take from with a timeout.
        Dim reports As New BlockingCollection(Of CLS_SatelliteInstaller.StatusVerifyStep)
        Dim callback As New CLS_BackgroundCallBack
        ' TryCast turns any response that is not a StatusVerifyStep into Nothing before it is
        ' queued.
        AddHandler callback.GralCallBack, Sub(sender, e) reports.Add(TryCast(e.Response.Obj, CLS_SatelliteInstaller.StatusVerifyStep))
        Dim process As New CLS_SatelliteInstaller.CLS_Processes With {.CallBack = callback}
        ' The call only has to start the check and return True; the step's outcome arrives later
        ' through the callback.
        Assert.True(process.CheckRulesDependencia(satellite, version))

        Dim report As CLS_SatelliteInstaller.StatusVerifyStep = Nothing
        ' Skips reports still in _Waiting and returns the first one with another status. Each take
        ' waits at most 10 seconds and fails the test if nothing comes.
        Do
            Assert.True(reports.TryTake(report, 10000))
        Loop While report.Status = CLS_Process.StatusStepType._Waiting
        ' The final report has to belong to the Dependence step, not to some other verify step.
        Assert.Equal(CLS_Process.VerifySteps.Dependence, report.CurrentStep)
        Return report
    End Function

    ''' <summary>002's settings, which hold the products service's URL (ProductsUrlSetting).</summary>
    Friend Shared Function ProductsSettings() As System.Configuration.ApplicationSettingsBase
        ' Reads the private shared defaultInstance field of the generated My.MySettings type, in
        ' the assembly holding the ProductsService.Service proxy. That is the object My.Settings
        ' returns, so values written here are the ones the code under test reads.
        Return CType(GetType(LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService.Service).Assembly.GetType("LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings").GetField("defaultInstance", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    Friend Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

End Class

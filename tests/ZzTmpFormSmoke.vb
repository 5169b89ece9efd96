Imports System.Windows.Forms
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

<Collection("SQL Server")>
Public Class ZzTmpFormSmoke
    Private ReadOnly _sql As SqlServerFixture
    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub OpenEach()
        Dim sys = _sql.CreateProjectDatabase("SmokeSys", "eBook")
        [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = sys, .WelraviaConnectionString = _sql.CreateProjectDatabase("SmokeWel", "Welravia")}
        Dim names = Environment.GetEnvironmentVariable("SMOKE_FORMS").Split(","c)
        For Each n In names
            Console.WriteLine("SMOKE opening " & n)
            Try
                Dim t = GetType(MainRibbonForm).Assembly.GetType(n)
                Dim f = CType(Activator.CreateInstance(t), Form)
                f.Show()
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                Application.DoEvents()
                Console.WriteLine("SMOKE shown " & n & " visible=" & f.Visible & " controls=" & f.Controls.Count)
                f.Close()
                f.Dispose()
            Catch ex As Exception
                Console.WriteLine("SMOKE fail " & n & ": " & ex.ToString())
            End Try
        Next
    End Sub
End Class

''' <summary>
''' The wait window that CreateProjectXtraUserControl's SplashScreenManager shows while it looks
''' for SQL Server and installs SQL Server Express; the control sets its caption and description.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm

    Public Sub New()
        MyBase.New()
        Me.Name = "WaitForm1"
        Me.Text = "Espere por favor"
        Me.SetCaption("Espere por favor")
        Me.SetDescription("Cargando...")
    End Sub

End Class

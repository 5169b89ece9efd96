''' <summary>The program's start.</summary>
Module Program
    ''' <summary>
    ''' Reads the project's configuration into GLOBAL.CONFIG, puts its connection strings where the
    ''' data layers read them and runs the main window. A failure on the way is shown, as the
    ''' program's windows show theirs, and ends the program.
    ''' </summary>
    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try
            Dim Config As New LORVAVEX.EVRERA.BusinessLayer.CLS_Config99()
            Config.Read()
            LORVAVEX.EVRERA.GLOBAL.CONFIG = Config
            Dim MainWindow As New MainRibbonForm()
            MainWindow.ReloadConfiguration()
            Application.Run(MainWindow)
        Catch ex As Exception
            MessageBox.Show("Error en el método " & If(ex.TargetSite Is Nothing, String.Empty, ex.TargetSite.Name) & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module

''' <summary>The program's start.</summary>
Module Program
    ''' <summary>
    ''' Reads the project's configuration into GLOBAL.CONFIG and the DbMinetra settings into
    ''' GLOBAL.CONFIG_CORP (with the flag of whether DbMinetra answers), signs the user in, puts the
    ''' connection strings where the data layers read them and runs the main window. A failure on
    ''' the way is shown, as the program's windows show theirs, and ends the program.
    ''' </summary>
    <STAThread>
    Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try
            Dim Config As New LORVAVEX.EVRERA.BusinessLayer.CLS_Config99()
            Config.Read()
            LORVAVEX.EVRERA.GLOBAL.CONFIG = Config
            LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.Read()
            LORVAVEX.EVRERA.GLOBAL.ConnectionExistsDbMinetra = If(LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer.CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra(), LORVAVEX.CLS_ENUMERATORS.eBoolean.SI, LORVAVEX.CLS_ENUMERATORS.eBoolean.NO)
            If Not New LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes.CLS_User().Login(LORVAVEX.EVRERA.GLOBAL.gUsuario, Nothing, False, Nothing, String.Empty) Then Return
            Dim MainWindow As New MainRibbonForm()
            MainWindow.ReloadConfiguration()
            Application.Run(MainWindow)
        Catch ex As Exception
            MessageBox.Show("Error en el método " & If(ex.TargetSite Is Nothing, String.Empty, ex.TargetSite.Name) & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module

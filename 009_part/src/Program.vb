''' <summary>The program's start.</summary>
Module Program
    ''' <summary>
    ''' STAThread puts the main thread in a single-threaded apartment, which Windows Forms and its
    ''' dialogs need.
    ''' </summary>
    <STAThread>
    Sub Main()
        ' Both calls come before any form or message box is made, because
        ' SetCompatibleTextRenderingDefault throws once a window exists.
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Try
            ' The configuration is built and read, and its connection strings are copied to the
            ' CONN_STRING fields, before the login. Any failure in this block shows the message
            ' and ends Main without a login.
            LORVAVEX.EVRERA.GLOBAL.CONFIG = New LORVAVEX.EVRERA.BusinessLayer.CLS_Config99()
            LORVAVEX.EVRERA.GLOBAL.CONFIG.Read()
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_SIST = LORVAVEX.EVRERA.GLOBAL.CONFIG.WelraviaConnectionString
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS = LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_BOOK = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
            LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.Read()
            LORVAVEX.EVRERA.GLOBAL.ConnectionExistsDbMinetra = If(LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer.CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra(), LORVAVEX.CLS_ENUMERATORS.eBoolean.SI, LORVAVEX.CLS_ENUMERATORS.eBoolean.NO)
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al leer la configuración del sistema.{0}Intente nuevamente.", ex.Message))
            Return
        End Try
        Try
            ' MainForm runs only when Login answers True; otherwise Main ends and the program
            ' closes.
            If New LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes.CLS_User().Login(LORVAVEX.EVRERA.GLOBAL.gUsuario, Nothing, False, Nothing, String.Empty) Then
                Application.Run(New MainForm())
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al iniciar la sesión.{0}Intente nuevamente.", ex.Message))
        End Try
    End Sub
End Module

Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes
''' <summary>
''' Signs a user in to a project.
''' </summary>
Public Class CLS_User

    ''' <summary>
    ''' How many wrong passwords the dialog takes before it gives up.
    ''' </summary>
    Public Const MaximumAttempts As Integer = 3

    ''' <summary>
    ''' Asks for a login and password (xLogin over Owner) and checks them against the users of the
    ''' project's password database (USUARIO). The project is Config's when one is given, else the
    ''' open one (GLOBAL.CONFIG); with ChangeProject, a successful sign-in makes Config the open
    ''' project. On success the user, read from the database, goes to User and GLOBAL.gUsuario and
    ''' the result is True; when the user cancels or gets the password wrong MaximumAttempts times
    ''' nothing changes and the result is False.
    ''' </summary>
    Public Function Login(ByRef User As LORVAVEX.EVRERA.Classes.CLS_USUARIO, ByVal Owner As Form, ByVal ChangeProject As Boolean,
                          ByVal Config As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99, ByVal ProjectName As String) As Boolean
        Dim project As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99 = If(Config, LORVAVEX.EVRERA.GLOBAL.CONFIG)
        If project Is Nothing Then Throw New InvalidOperationException("No hay un proyecto configurado para iniciar sesión.")

        Using dialog As New LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms.xLogin
            dialog.ProjectName = If(String.IsNullOrEmpty(ProjectName), project.ProjectName, ProjectName)
            If User IsNot Nothing Then dialog.UserLogin = User.Login
            For attempt As Integer = 1 To MaximumAttempts
                Dim answer As DialogResult = If(Owner IsNot Nothing AndAlso Owner.Visible, dialog.ShowDialog(Owner), dialog.ShowDialog())
                If answer <> DialogResult.OK Then Return False
                If LORVAVEX.EVRERA.Classes.CLS_USUARIO.ExistUsuario_(dialog.UserLogin, dialog.Password, project.PassConnectionString) Then
                    If ChangeProject AndAlso Config IsNot Nothing Then
                        Config.CONN_STRING_SIST = Config.WelraviaConnectionString
                        Config.CONN_STRING_PASS = Config.PassConnectionString
                        Config.CONN_STRING_BOOK = Config.SystemConnectionString
                        LORVAVEX.EVRERA.GLOBAL.CONFIG = Config
                    End If
                    Dim signedIn = LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetUsuaurioByLogin_(dialog.UserLogin)
                    If signedIn IsNot Nothing Then
                        User = signedIn
                        LORVAVEX.EVRERA.GLOBAL.gUsuario = signedIn
                        Return True
                    End If
                End If
                dialog.ErrorMessage = String.Format("Usuario o contraseña incorrectos ({0} de {1} intentos).", attempt, MaximumAttempts)
            Next
        End Using
        Return False
    End Function

End Class
End Namespace

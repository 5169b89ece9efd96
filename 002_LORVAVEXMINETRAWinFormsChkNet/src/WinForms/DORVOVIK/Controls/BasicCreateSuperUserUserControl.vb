Imports System.Data.SqlClient

Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Controls
''' <summary>
''' The data of a project's first user, its administrator (initials, name, login, password, e-mail
''' and telephone), and its creation in the project's password database.
''' </summary>
Public Class BasicCreateSuperUserUserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Serial of the licence the project belongs to; stored with the user (USUARIO.CVECIA).
    ''' </summary>
    Public Property License As String

    ''' <summary>
    ''' True when initials, name, login and password are filled in, the initials have at most 10
    ''' characters and the e-mail, when given, looks like one; otherwise the reason shows on the
    ''' control and the result is False.
    ''' </summary>
    Public Function ControlConfigurationIsValid() As Boolean
        Dim reason As String = String.Empty
        If String.IsNullOrWhiteSpace(Me.InitialsTextEdit.Text) Then
            reason = "Escriba las iniciales del usuario."
        ElseIf Me.InitialsTextEdit.Text.Trim().Length > 10 Then
            reason = "Las iniciales no pueden tener más de 10 caracteres."
        ElseIf String.IsNullOrWhiteSpace(Me.NameTextEdit.Text) Then
            reason = "Escriba el nombre del usuario."
        ElseIf String.IsNullOrWhiteSpace(Me.UserNameTextEdit.Text) Then
            reason = "Escriba el usuario con el que iniciará sesión."
        ElseIf String.IsNullOrWhiteSpace(Me.PasswordTextEdit.Text) Then
            reason = "Escriba la contraseña."
        ElseIf Me.EmailTextEdit.Text.Trim().Length > 0 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(Me.EmailTextEdit.Text.Trim(), "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then
            reason = "El correo no es válido."
        End If
        Me.ErrorLabel.Text = reason
        Return reason.Length = 0
    End Function

    ''' <summary>
    ''' Adds the user, as administrator (level 1, every day at any hour), to the open project's
    ''' password database (USUARIO) with its password encoded, and returns its id.
    ''' </summary>
    Public Function CreateUser() As Integer
        Dim result = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(
            "INSERT INTO USUARIO (CVEUSU, NOMBRE, LOGIN, PASS, EMAIL, CVEPTO, NIVELUS, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN, CVECIA, cveJefe, useEmail) " &
            "VALUES (@CVEUSU, @NOMBRE, @LOGIN, @PASS, @EMAIL, 0, 1, 1, 31, @DIAS, @HORAINI, @HORAFIN, @CVECIA, 0, 0) SELECT SCOPE_IDENTITY()",
            LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString,
            New SqlParameter("@CVEUSU", Me.InitialsTextEdit.Text.Trim()), New SqlParameter("@NOMBRE", Me.NameTextEdit.Text.Trim()),
            New SqlParameter("@LOGIN", Me.UserNameTextEdit.Text.Trim()), New SqlParameter("@PASS", LORVAVEX.EVRERA.Funciones.Codifica_(Me.PasswordTextEdit.Text)),
            New SqlParameter("@EMAIL", Me.EmailTextEdit.Text.Trim()), New SqlParameter("@DIAS", "LMMJVSD"),
            New SqlParameter("@HORAINI", "00:00:00"), New SqlParameter("@HORAFIN", "23:59:59"), New SqlParameter("@CVECIA", If(Me.License, String.Empty)))
        Return If(result Is Nothing OrElse IsDBNull(result), 0, Convert.ToInt32(result))
    End Function

End Class
End Namespace

Imports System.Globalization
Imports System.Text
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace Funciones
''' <summary>
''' General helpers. The module sits in its own namespace, so callers write Funciones.X and the
''' name does not collide with other parts' Funciones classes when LORVAVEX.EVRERA is imported.
''' </summary>
Public Module Funciones

    ''' <summary>
    ''' Returns the folder with a trailing separator, so a file name can be appended directly:
    ''' "C:\Temp" gives "C:\Temp\", and a path that already ends in \ or / is returned as it is.
    ''' </summary>
    Public Function mod_path_(ByVal Path As String) As String
        If String.IsNullOrEmpty(Path) Then Return Path
        If Path.EndsWith("\") OrElse Path.EndsWith("/") Then Return Path
        Return Path & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' True for non-empty text whose trimmed length is a multiple of four and that decodes as
    ''' Base64; plain XML, for example, gives False.
    ''' </summary>
    Public Function IsBase64String(ByVal Text As String) As Boolean
        If String.IsNullOrWhiteSpace(Text) Then Return False
        Dim value As String = Text.Trim()
        If value.Length Mod 4 <> 0 Then Return False
        If Not Text.Trim().All(Function(c) Char.IsLetterOrDigit(c) AndAlso c < ChrW(128) OrElse c = "+"c OrElse c = "/"c OrElse c = "="c) Then Return False
        Try
            Convert.FromBase64String(value)
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Encodes a user password for the PASS column of USUARIO.
    ''' </summary>
    Public Function Codifica_(ByVal Text As String) As String
        Return CLS_Encryption.Encrypt(Text)
    End Function

    ''' <summary>
    ''' Reverses Codifica_; a value that Codifica_ did not produce gives String.Empty.
    ''' </summary>
    Public Function Decodifica_(ByVal Text As String) As String
        Return CLS_Encryption.Decrypt(Text)
    End Function

    ''' <summary>
    ''' Drops accents and every character that is not a letter, a digit or white space:
    ''' "Contról de Calidad!" gives "Control de Calidad".
    ''' </summary>
    Public Function RemoveSpecialCharacters(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Dim sb As New StringBuilder
        For Each c As Char In Text.Normalize(NormalizationForm.FormD)
            If CharUnicodeInfo.GetUnicodeCategory(c) = UnicodeCategory.NonSpacingMark Then Continue For
            If Char.IsLetterOrDigit(c) OrElse Char.IsWhiteSpace(c) Then sb.Append(c)
        Next
        Return sb.ToString().Normalize(NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' F4 help: shows the rows of Table in a list with up to four columns (name and caption
    ''' pairs; blank names are skipped), filtered by what the user types, starting with Text.
    ''' Returns the chosen row of Table, or Nothing when the user cancels.
    ''' </summary>
    Public Function ayudaF4x_(ByVal Table As DataTable, ByVal Text As String, ByVal Title As String,
                              ByVal Column1 As String, ByVal Caption1 As String,
                              ByVal Column2 As String, ByVal Caption2 As String,
                              ByVal Column3 As String, ByVal Caption3 As String,
                              ByVal Column4 As String, ByVal Caption4 As String) As DataRow
        If Table Is Nothing Then Return Nothing
        Dim columns As New List(Of KeyValuePair(Of String, String))
        For Each pair In {New KeyValuePair(Of String, String)(Column1, Caption1), New KeyValuePair(Of String, String)(Column2, Caption2),
                          New KeyValuePair(Of String, String)(Column3, Caption3), New KeyValuePair(Of String, String)(Column4, Caption4)}
            If Not String.IsNullOrWhiteSpace(pair.Key) AndAlso Table.Columns.Contains(pair.Key.Trim) AndAlso
               Not columns.Exists(Function(x) x.Key.Equals(pair.Key.Trim, StringComparison.OrdinalIgnoreCase)) Then
                columns.Add(New KeyValuePair(Of String, String)(pair.Key.Trim, If(String.IsNullOrWhiteSpace(pair.Value), pair.Key.Trim, pair.Value)))
            End If
        Next
        Using help As New Forms.Generic.FRM_AyudaF4(Table, Text, Title, columns)
            If help.ShowDialog() = DialogResult.OK Then Return help.SelectedRow
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks a password change and returns the reason it is refused, or String.Empty when it
    ''' may go ahead: the current password must match the user's, and the new one must be
    ''' non-blank and typed the same twice.
    ''' </summary>
    Public Function ValidatePasswordChange(ByVal Usuario As Classes.CLS_USUARIO, ByVal Current As String, ByVal NewPassword As String, ByVal Confirmation As String) As String
        If Usuario Is Nothing Then Return "No hay un usuario en sesión."
        If Not String.Equals(If(Usuario.Password, String.Empty), If(Current, String.Empty)) Then Return "La contraseña actual no es correcta."
        If String.IsNullOrWhiteSpace(NewPassword) Then Return "La nueva contraseña no puede estar vacía."
        If Not String.Equals(NewPassword, Confirmation) Then Return "La confirmación no coincide con la nueva contraseña."
        Return String.Empty
    End Function

    ''' <summary>
    ''' Asks the user for the current and the new password and stores the new one, encoded with
    ''' Codifica_, in the password database. Returns True when the password was changed.
    ''' </summary>
    Public Function ChPass_(ByVal Usuario As Classes.CLS_USUARIO) As Boolean
        Using dialog As New Forms.Generic.FRM_ChangePassword
            Do While dialog.ShowDialog() = DialogResult.OK
                Dim reason As String = ValidatePasswordChange(Usuario, dialog.CurrentPassword, dialog.NewPassword, dialog.ConfirmPassword)
                If reason.Length = 0 Then
                    DataAccess.SqlHelper.ExecuteNonQuery("UPDATE USUARIO SET PASS = @PASS WHERE IDUSUARIO = @IDUSUARIO", [GLOBAL].CONFIG.PassConnectionString,
                                                         New SqlParameter("@PASS", Codifica_(dialog.NewPassword)), New SqlParameter("@IDUSUARIO", Usuario.ID))
                    Usuario.Password = dialog.NewPassword
                    Return True
                End If
                MessageBox.Show(reason, [GLOBAL].MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Loop
        End Using
        Return False
    End Function

    ''' <summary>
    ''' Appends the error, with the time and the user's login, to Errores.log in the program's
    ''' folder and to the console.
    ''' </summary>
    Public Sub push_error_(ByVal Usuario As Classes.CLS_USUARIO, ByVal Err As Exception)
        If Err Is Nothing Then Return
        Dim line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} | {1} | {2}{3}{4}", Date.Now, If(Usuario Is Nothing, String.Empty, Usuario.Login), Err.Message, Environment.NewLine, Err.StackTrace)
        Console.WriteLine(line)
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "Errores.log"), line & Environment.NewLine)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

End Module
End Namespace

Imports System.Data.SqlClient

Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
''' <summary>
''' Changes the password of the user UserLogin in the open project's password database. Aceptar
''' checks the change with Funciones.ValidatePasswordChange (the current password must be right,
''' the new one not blank, different and typed twice alike), stores it encoded and closes with OK;
''' otherwise the reason shows on the dialog.
''' </summary>
Public Class xChangePassword

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property UserLogin As String
        Get
            Return Me.UserLabel.Text
        End Get
        Set(value As String)
            Me.UserLabel.Text = If(value, String.Empty)
        End Set
    End Property

    Private Sub AcceptButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptButtonControl.Click
        Dim user = LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetUsuaurioByLogin_(Me.UserLogin)
        Dim reason As String = LORVAVEX.EVRERA.Funciones.ValidatePasswordChange(user, Me.CurrentTextBox.Text, Me.NewTextBox.Text, Me.ConfirmTextBox.Text)
        If reason.Length > 0 Then
            Me.ErrorLabel.Text = reason
            Return
        End If
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery("UPDATE USUARIO SET PASS = @PASS WHERE IDUSUARIO = @IDUSUARIO", LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString,
                                                             New SqlParameter("@PASS", LORVAVEX.EVRERA.Funciones.Codifica_(Me.NewTextBox.Text)), New SqlParameter("@IDUSUARIO", user.ID))
        If LORVAVEX.EVRERA.GLOBAL.gUsuario IsNot Nothing AndAlso LORVAVEX.EVRERA.GLOBAL.gUsuario.ID = user.ID Then LORVAVEX.EVRERA.GLOBAL.gUsuario.Password = Me.NewTextBox.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace

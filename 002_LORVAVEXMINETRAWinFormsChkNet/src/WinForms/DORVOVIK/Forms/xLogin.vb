Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
''' <summary>
''' The sign-in dialog of CLS_User.Login: the project, the user's login and password, and the
''' reason the last attempt was refused.
''' </summary>
Public Class xLogin

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ProjectName As String
        Get
            Return Me.ProjectLabel.Text
        End Get
        Set(value As String)
            Me.ProjectLabel.Text = If(value, String.Empty)
        End Set
    End Property

    Public Property UserLogin As String
        Get
            Return Me.UserTextBox.Text.Trim()
        End Get
        Set(value As String)
            Me.UserTextBox.Text = If(value, String.Empty)
        End Set
    End Property

    Public ReadOnly Property Password As String
        Get
            Return Me.PasswordTextBox.Text
        End Get
    End Property

    ''' <summary>
    ''' Why the last attempt was refused; empty on the first.
    ''' </summary>
    Public Property ErrorMessage As String
        Get
            Return Me.ErrorLabel.Text
        End Get
        Set(value As String)
            Me.ErrorLabel.Text = If(value, String.Empty)
        End Set
    End Property

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Me.PasswordTextBox.Clear()
        If Me.UserTextBox.TextLength > 0 Then Me.PasswordTextBox.Focus() Else Me.UserTextBox.Focus()
    End Sub

End Class
End Namespace

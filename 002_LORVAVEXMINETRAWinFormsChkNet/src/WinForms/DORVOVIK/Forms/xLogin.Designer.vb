Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xLogin
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProjectLabel = New System.Windows.Forms.Label()
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.UserTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProjectLabel
        '
        Me.ProjectLabel.AutoEllipsis = True
        Me.ProjectLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ProjectLabel.Location = New System.Drawing.Point(12, 9)
        Me.ProjectLabel.Name = "ProjectLabel"
        Me.ProjectLabel.Size = New System.Drawing.Size(290, 20)
        '
        'UserLabel
        '
        Me.UserLabel.AutoSize = True
        Me.UserLabel.Location = New System.Drawing.Point(12, 42)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Text = "Usuario:"
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(92, 39)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(210, 20)
        Me.UserTextBox.TabIndex = 0
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(12, 68)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Text = "Contraseña:"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(92, 65)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(210, 20)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.ErrorLabel.Location = New System.Drawing.Point(12, 92)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(290, 18)
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButtonControl.Location = New System.Drawing.Point(146, 115)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.TabIndex = 2
        Me.AcceptButtonControl.Text = "Aceptar"
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Location = New System.Drawing.Point(227, 115)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonControl.TabIndex = 3
        Me.CancelButtonControl.Text = "Cancelar"
        '
        'xLogin
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(314, 150)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UserTextBox)
        Me.Controls.Add(Me.UserLabel)
        Me.Controls.Add(Me.ProjectLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inicio de sesión"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProjectLabel As System.Windows.Forms.Label
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button

End Class
End Namespace

Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BasicCreateSuperUserUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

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
        Me.InitialsLabel = New System.Windows.Forms.Label()
        Me.InitialsTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UserNameLabel = New System.Windows.Forms.Label()
        Me.UserNameTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.PasswordTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.EmailLabel = New System.Windows.Forms.Label()
        Me.EmailTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.TelefonoLabel = New System.Windows.Forms.Label()
        Me.TelefonoTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'InitialsLabel
        '
        Me.InitialsLabel.AutoSize = True
        Me.InitialsLabel.Location = New System.Drawing.Point(3, 9)
        Me.InitialsLabel.Name = "InitialsLabel"
        Me.InitialsLabel.Text = "Iniciales:"
        '
        'InitialsTextEdit
        '
        Me.InitialsTextEdit.Location = New System.Drawing.Point(90, 6)
        Me.InitialsTextEdit.Name = "InitialsTextEdit"
        Me.InitialsTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.InitialsTextEdit.TabIndex = 0
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(3, 33)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Text = "Nombre:"
        '
        'NameTextEdit
        '
        Me.NameTextEdit.Location = New System.Drawing.Point(90, 30)
        Me.NameTextEdit.Name = "NameTextEdit"
        Me.NameTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.NameTextEdit.TabIndex = 1
        '
        'UserNameLabel
        '
        Me.UserNameLabel.AutoSize = True
        Me.UserNameLabel.Location = New System.Drawing.Point(3, 57)
        Me.UserNameLabel.Name = "UserNameLabel"
        Me.UserNameLabel.Text = "Usuario:"
        '
        'UserNameTextEdit
        '
        Me.UserNameTextEdit.Location = New System.Drawing.Point(90, 54)
        Me.UserNameTextEdit.Name = "UserNameTextEdit"
        Me.UserNameTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.UserNameTextEdit.TabIndex = 2
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(3, 81)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Text = "Contraseña:"
        '
        'PasswordTextEdit
        '
        Me.PasswordTextEdit.Location = New System.Drawing.Point(90, 78)
        Me.PasswordTextEdit.Name = "PasswordTextEdit"
        Me.PasswordTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.PasswordTextEdit.TabIndex = 3
        Me.PasswordTextEdit.UseSystemPasswordChar = True
        '
        'EmailLabel
        '
        Me.EmailLabel.AutoSize = True
        Me.EmailLabel.Location = New System.Drawing.Point(3, 105)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Text = "Correo:"
        '
        'EmailTextEdit
        '
        Me.EmailTextEdit.Location = New System.Drawing.Point(90, 102)
        Me.EmailTextEdit.Name = "EmailTextEdit"
        Me.EmailTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.EmailTextEdit.TabIndex = 4
        '
        'TelefonoLabel
        '
        Me.TelefonoLabel.AutoSize = True
        Me.TelefonoLabel.Location = New System.Drawing.Point(3, 129)
        Me.TelefonoLabel.Name = "TelefonoLabel"
        Me.TelefonoLabel.Text = "Teléfono:"
        '
        'TelefonoTextEdit
        '
        Me.TelefonoTextEdit.Location = New System.Drawing.Point(90, 126)
        Me.TelefonoTextEdit.Name = "TelefonoTextEdit"
        Me.TelefonoTextEdit.Size = New System.Drawing.Size(210, 20)
        Me.TelefonoTextEdit.TabIndex = 5
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.ErrorLabel.Location = New System.Drawing.Point(3, 150)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(297, 28)
        '
        'BasicCreateSuperUserUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.TelefonoTextEdit)
        Me.Controls.Add(Me.TelefonoLabel)
        Me.Controls.Add(Me.EmailTextEdit)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.PasswordTextEdit)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.UserNameTextEdit)
        Me.Controls.Add(Me.UserNameLabel)
        Me.Controls.Add(Me.NameTextEdit)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.InitialsTextEdit)
        Me.Controls.Add(Me.InitialsLabel)
        Me.Name = "BasicCreateSuperUserUserControl"
        Me.Size = New System.Drawing.Size(306, 180)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents InitialsLabel As System.Windows.Forms.Label
    Friend WithEvents InitialsTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents UserNameLabel As System.Windows.Forms.Label
    Friend WithEvents UserNameTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TelefonoLabel As System.Windows.Forms.Label
    Friend WithEvents TelefonoTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label

End Class
End Namespace

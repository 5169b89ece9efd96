Namespace Global.LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xChangePassword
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
        Me.UserLabel = New System.Windows.Forms.Label()
        Me.CurrentLabel = New System.Windows.Forms.Label()
        Me.CurrentTextBox = New System.Windows.Forms.TextBox()
        Me.NewLabel = New System.Windows.Forms.Label()
        Me.NewTextBox = New System.Windows.Forms.TextBox()
        Me.ConfirmLabel = New System.Windows.Forms.Label()
        Me.ConfirmTextBox = New System.Windows.Forms.TextBox()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'UserLabel
        '
        Me.UserLabel.AutoEllipsis = True
        Me.UserLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UserLabel.Location = New System.Drawing.Point(12, 9)
        Me.UserLabel.Name = "UserLabel"
        Me.UserLabel.Size = New System.Drawing.Size(300, 20)
        '
        'CurrentLabel
        '
        Me.CurrentLabel.AutoSize = True
        Me.CurrentLabel.Location = New System.Drawing.Point(12, 42)
        Me.CurrentLabel.Name = "CurrentLabel"
        Me.CurrentLabel.Text = "Contraseña actual:"
        '
        'CurrentTextBox
        '
        Me.CurrentTextBox.Location = New System.Drawing.Point(132, 39)
        Me.CurrentTextBox.Name = "CurrentTextBox"
        Me.CurrentTextBox.Size = New System.Drawing.Size(180, 20)
        Me.CurrentTextBox.TabIndex = 0
        Me.CurrentTextBox.UseSystemPasswordChar = True
        '
        'NewLabel
        '
        Me.NewLabel.AutoSize = True
        Me.NewLabel.Location = New System.Drawing.Point(12, 68)
        Me.NewLabel.Name = "NewLabel"
        Me.NewLabel.Text = "Nueva contraseña:"
        '
        'NewTextBox
        '
        Me.NewTextBox.Location = New System.Drawing.Point(132, 65)
        Me.NewTextBox.Name = "NewTextBox"
        Me.NewTextBox.Size = New System.Drawing.Size(180, 20)
        Me.NewTextBox.TabIndex = 1
        Me.NewTextBox.UseSystemPasswordChar = True
        '
        'ConfirmLabel
        '
        Me.ConfirmLabel.AutoSize = True
        Me.ConfirmLabel.Location = New System.Drawing.Point(12, 94)
        Me.ConfirmLabel.Name = "ConfirmLabel"
        Me.ConfirmLabel.Text = "Confirmar contraseña:"
        '
        'ConfirmTextBox
        '
        Me.ConfirmTextBox.Location = New System.Drawing.Point(132, 91)
        Me.ConfirmTextBox.Name = "ConfirmTextBox"
        Me.ConfirmTextBox.Size = New System.Drawing.Size(180, 20)
        Me.ConfirmTextBox.TabIndex = 2
        Me.ConfirmTextBox.UseSystemPasswordChar = True
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.ErrorLabel.Location = New System.Drawing.Point(12, 118)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(300, 30)
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.Location = New System.Drawing.Point(156, 153)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.TabIndex = 3
        Me.AcceptButtonControl.Text = "Aceptar"
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Location = New System.Drawing.Point(237, 153)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonControl.TabIndex = 4
        Me.CancelButtonControl.Text = "Cancelar"
        '
        'xChangePassword
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(324, 188)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.ConfirmTextBox)
        Me.Controls.Add(Me.ConfirmLabel)
        Me.Controls.Add(Me.NewTextBox)
        Me.Controls.Add(Me.NewLabel)
        Me.Controls.Add(Me.CurrentTextBox)
        Me.Controls.Add(Me.CurrentLabel)
        Me.Controls.Add(Me.UserLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cambiar contraseña"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NewLabel As System.Windows.Forms.Label
    Friend WithEvents NewTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfirmLabel As System.Windows.Forms.Label
    Friend WithEvents ConfirmTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button

End Class
End Namespace

Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xESC320010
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
        Me.ClientNameLabel = New System.Windows.Forms.Label()
        Me.ClientNameTextBox = New System.Windows.Forms.TextBox()
        Me.SmtpServerLabel = New System.Windows.Forms.Label()
        Me.SmtpServerTextBox = New System.Windows.Forms.TextBox()
        Me.SmtpPortLabel = New System.Windows.Forms.Label()
        Me.SmtpPortNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SmtpLoginLabel = New System.Windows.Forms.Label()
        Me.SmtpLoginTextBox = New System.Windows.Forms.TextBox()
        Me.SmtpPassLabel = New System.Windows.Forms.Label()
        Me.SmtpPassTextBox = New System.Windows.Forms.TextBox()
        Me.SmtpSSLCheckBox = New System.Windows.Forms.CheckBox()
        Me.SendStatisticsCheckBox = New System.Windows.Forms.CheckBox()
        Me.ImageLabel = New System.Windows.Forms.Label()
        Me.ImagePictureBox = New System.Windows.Forms.PictureBox()
        Me.ImageButton = New System.Windows.Forms.Button()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.ImageOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SmtpPortNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ClientNameLabel
        '
        Me.ClientNameLabel.AutoSize = True
        Me.ClientNameLabel.Location = New System.Drawing.Point(12, 15)
        Me.ClientNameLabel.Name = "ClientNameLabel"
        Me.ClientNameLabel.Text = "Nombre del cliente:"
        '
        'ClientNameTextBox
        '
        Me.ClientNameTextBox.Location = New System.Drawing.Point(160, 12)
        Me.ClientNameTextBox.Name = "ClientNameTextBox"
        Me.ClientNameTextBox.Size = New System.Drawing.Size(240, 20)
        Me.ClientNameTextBox.TabIndex = 0
        '
        'SmtpServerLabel
        '
        Me.SmtpServerLabel.AutoSize = True
        Me.SmtpServerLabel.Location = New System.Drawing.Point(12, 41)
        Me.SmtpServerLabel.Name = "SmtpServerLabel"
        Me.SmtpServerLabel.Text = "Servidor de correo (SMTP):"
        '
        'SmtpServerTextBox
        '
        Me.SmtpServerTextBox.Location = New System.Drawing.Point(160, 38)
        Me.SmtpServerTextBox.Name = "SmtpServerTextBox"
        Me.SmtpServerTextBox.Size = New System.Drawing.Size(240, 20)
        Me.SmtpServerTextBox.TabIndex = 1
        '
        'SmtpPortLabel
        '
        Me.SmtpPortLabel.AutoSize = True
        Me.SmtpPortLabel.Location = New System.Drawing.Point(12, 67)
        Me.SmtpPortLabel.Name = "SmtpPortLabel"
        Me.SmtpPortLabel.Text = "Puerto:"
        '
        'SmtpPortNumericUpDown
        '
        Me.SmtpPortNumericUpDown.Location = New System.Drawing.Point(160, 64)
        Me.SmtpPortNumericUpDown.Name = "SmtpPortNumericUpDown"
        Me.SmtpPortNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.SmtpPortNumericUpDown.TabIndex = 2
        Me.SmtpPortNumericUpDown.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'SmtpLoginLabel
        '
        Me.SmtpLoginLabel.AutoSize = True
        Me.SmtpLoginLabel.Location = New System.Drawing.Point(12, 93)
        Me.SmtpLoginLabel.Name = "SmtpLoginLabel"
        Me.SmtpLoginLabel.Text = "Usuario del correo:"
        '
        'SmtpLoginTextBox
        '
        Me.SmtpLoginTextBox.Location = New System.Drawing.Point(160, 90)
        Me.SmtpLoginTextBox.Name = "SmtpLoginTextBox"
        Me.SmtpLoginTextBox.Size = New System.Drawing.Size(240, 20)
        Me.SmtpLoginTextBox.TabIndex = 3
        '
        'SmtpPassLabel
        '
        Me.SmtpPassLabel.AutoSize = True
        Me.SmtpPassLabel.Location = New System.Drawing.Point(12, 119)
        Me.SmtpPassLabel.Name = "SmtpPassLabel"
        Me.SmtpPassLabel.Text = "Contraseña del correo:"
        '
        'SmtpPassTextBox
        '
        Me.SmtpPassTextBox.Location = New System.Drawing.Point(160, 116)
        Me.SmtpPassTextBox.Name = "SmtpPassTextBox"
        Me.SmtpPassTextBox.Size = New System.Drawing.Size(240, 20)
        Me.SmtpPassTextBox.TabIndex = 4
        Me.SmtpPassTextBox.UseSystemPasswordChar = True
        '
        'SmtpSSLCheckBox
        '
        Me.SmtpSSLCheckBox.AutoSize = True
        Me.SmtpSSLCheckBox.Location = New System.Drawing.Point(160, 142)
        Me.SmtpSSLCheckBox.Name = "SmtpSSLCheckBox"
        Me.SmtpSSLCheckBox.TabIndex = 5
        Me.SmtpSSLCheckBox.Text = "El correo usa SSL"
        '
        'SendStatisticsCheckBox
        '
        Me.SendStatisticsCheckBox.AutoSize = True
        Me.SendStatisticsCheckBox.Location = New System.Drawing.Point(160, 166)
        Me.SendStatisticsCheckBox.Name = "SendStatisticsCheckBox"
        Me.SendStatisticsCheckBox.TabIndex = 6
        Me.SendStatisticsCheckBox.Text = "Enviar estadísticas de uso"
        '
        'ImageLabel
        '
        Me.ImageLabel.AutoSize = True
        Me.ImageLabel.Location = New System.Drawing.Point(12, 196)
        Me.ImageLabel.Name = "ImageLabel"
        Me.ImageLabel.Text = "Imagen de fondo:"
        '
        'ImagePictureBox
        '
        Me.ImagePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImagePictureBox.Location = New System.Drawing.Point(160, 196)
        Me.ImagePictureBox.Name = "ImagePictureBox"
        Me.ImagePictureBox.Size = New System.Drawing.Size(160, 90)
        Me.ImagePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'ImageButton
        '
        Me.ImageButton.Location = New System.Drawing.Point(326, 196)
        Me.ImageButton.Name = "ImageButton"
        Me.ImageButton.Size = New System.Drawing.Size(75, 23)
        Me.ImageButton.TabIndex = 7
        Me.ImageButton.Text = "Examinar..."
        '
        'ImageOpenFileDialog
        '
        Me.ImageOpenFileDialog.Filter = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
        '
        'ErrorLabel
        '
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Firebrick
        Me.ErrorLabel.Location = New System.Drawing.Point(12, 292)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(388, 18)
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.Location = New System.Drawing.Point(244, 314)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.TabIndex = 8
        Me.AcceptButtonControl.Text = "Aceptar"
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Location = New System.Drawing.Point(325, 314)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonControl.TabIndex = 9
        Me.CancelButtonControl.Text = "Cancelar"
        '
        'xESC320010
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(414, 349)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.ImageButton)
        Me.Controls.Add(Me.ImagePictureBox)
        Me.Controls.Add(Me.ImageLabel)
        Me.Controls.Add(Me.SendStatisticsCheckBox)
        Me.Controls.Add(Me.SmtpSSLCheckBox)
        Me.Controls.Add(Me.SmtpPassTextBox)
        Me.Controls.Add(Me.SmtpPassLabel)
        Me.Controls.Add(Me.SmtpLoginTextBox)
        Me.Controls.Add(Me.SmtpLoginLabel)
        Me.Controls.Add(Me.SmtpPortNumericUpDown)
        Me.Controls.Add(Me.SmtpPortLabel)
        Me.Controls.Add(Me.SmtpServerTextBox)
        Me.Controls.Add(Me.SmtpServerLabel)
        Me.Controls.Add(Me.ClientNameTextBox)
        Me.Controls.Add(Me.ClientNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xESC320010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuración del cliente"
        CType(Me.SmtpPortNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImagePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ClientNameLabel As System.Windows.Forms.Label
    Friend WithEvents ClientNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SmtpServerLabel As System.Windows.Forms.Label
    Friend WithEvents SmtpServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SmtpPortLabel As System.Windows.Forms.Label
    Friend WithEvents SmtpPortNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SmtpLoginLabel As System.Windows.Forms.Label
    Friend WithEvents SmtpLoginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SmtpPassLabel As System.Windows.Forms.Label
    Friend WithEvents SmtpPassTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SmtpSSLCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SendStatisticsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImageLabel As System.Windows.Forms.Label
    Friend WithEvents ImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ImageButton As System.Windows.Forms.Button
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button
    Friend WithEvents ImageOpenFileDialog As System.Windows.Forms.OpenFileDialog

End Class
End Namespace

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShortcutEditorForm
    Inherits System.Windows.Forms.Form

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
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CaptionTextBox = New System.Windows.Forms.TextBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.HintTextBox = New System.Windows.Forms.TextBox()
        Me.ShortDescriptionLabel = New System.Windows.Forms.Label()
        Me.ShortDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.LongDescriptionLabel = New System.Windows.Forms.Label()
        Me.LongDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.MenuOptionRadioButton = New System.Windows.Forms.RadioButton()
        Me.MenuOptionComboBox = New System.Windows.Forms.ComboBox()
        Me.ExecuteFileRadioButton = New System.Windows.Forms.RadioButton()
        Me.ExecuteFileTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(12, 15)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(100, 13)
        Me.CaptionLabel.Text = "Nombre:"
        '
        'CaptionTextBox
        '
        Me.CaptionTextBox.Location = New System.Drawing.Point(120, 12)
        Me.CaptionTextBox.Name = "CaptionTextBox"
        Me.CaptionTextBox.Size = New System.Drawing.Size(260, 20)
        Me.CaptionTextBox.TabIndex = 0
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(12, 41)
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Size = New System.Drawing.Size(100, 13)
        Me.HintLabel.Text = "Sugerencia:"
        '
        'HintTextBox
        '
        Me.HintTextBox.Location = New System.Drawing.Point(120, 38)
        Me.HintTextBox.Name = "HintTextBox"
        Me.HintTextBox.Size = New System.Drawing.Size(260, 20)
        Me.HintTextBox.TabIndex = 1
        '
        'ShortDescriptionLabel
        '
        Me.ShortDescriptionLabel.Location = New System.Drawing.Point(12, 67)
        Me.ShortDescriptionLabel.Name = "ShortDescriptionLabel"
        Me.ShortDescriptionLabel.Size = New System.Drawing.Size(100, 13)
        Me.ShortDescriptionLabel.Text = "Descripción corta:"
        '
        'ShortDescriptionTextBox
        '
        Me.ShortDescriptionTextBox.Location = New System.Drawing.Point(120, 64)
        Me.ShortDescriptionTextBox.Name = "ShortDescriptionTextBox"
        Me.ShortDescriptionTextBox.Size = New System.Drawing.Size(260, 20)
        Me.ShortDescriptionTextBox.TabIndex = 2
        '
        'LongDescriptionLabel
        '
        Me.LongDescriptionLabel.Location = New System.Drawing.Point(12, 93)
        Me.LongDescriptionLabel.Name = "LongDescriptionLabel"
        Me.LongDescriptionLabel.Size = New System.Drawing.Size(100, 13)
        Me.LongDescriptionLabel.Text = "Descripción larga:"
        '
        'LongDescriptionTextBox
        '
        Me.LongDescriptionTextBox.Location = New System.Drawing.Point(120, 90)
        Me.LongDescriptionTextBox.Name = "LongDescriptionTextBox"
        Me.LongDescriptionTextBox.Size = New System.Drawing.Size(260, 40)
        Me.LongDescriptionTextBox.Multiline = True
        Me.LongDescriptionTextBox.TabIndex = 3
        '
        'MenuOptionRadioButton
        '
        Me.MenuOptionRadioButton.Location = New System.Drawing.Point(12, 140)
        Me.MenuOptionRadioButton.Name = "MenuOptionRadioButton"
        Me.MenuOptionRadioButton.Size = New System.Drawing.Size(105, 17)
        Me.MenuOptionRadioButton.Text = "Opción del menú:"
        Me.MenuOptionRadioButton.TabIndex = 4
        '
        'MenuOptionComboBox
        '
        Me.MenuOptionComboBox.Location = New System.Drawing.Point(120, 139)
        Me.MenuOptionComboBox.Name = "MenuOptionComboBox"
        Me.MenuOptionComboBox.Size = New System.Drawing.Size(260, 21)
        Me.MenuOptionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MenuOptionComboBox.TabIndex = 5
        '
        'ExecuteFileRadioButton
        '
        Me.ExecuteFileRadioButton.Location = New System.Drawing.Point(12, 167)
        Me.ExecuteFileRadioButton.Name = "ExecuteFileRadioButton"
        Me.ExecuteFileRadioButton.Size = New System.Drawing.Size(105, 17)
        Me.ExecuteFileRadioButton.Text = "Archivo:"
        Me.ExecuteFileRadioButton.TabIndex = 6
        '
        'ExecuteFileTextBox
        '
        Me.ExecuteFileTextBox.Location = New System.Drawing.Point(120, 166)
        Me.ExecuteFileTextBox.Name = "ExecuteFileTextBox"
        Me.ExecuteFileTextBox.Size = New System.Drawing.Size(225, 20)
        Me.ExecuteFileTextBox.TabIndex = 7
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(350, 164)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(30, 23)
        Me.BrowseButton.Text = "..."
        Me.BrowseButton.TabIndex = 8
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.Location = New System.Drawing.Point(224, 200)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.Text = "Aceptar"
        Me.AcceptButtonControl.TabIndex = 9
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.Location = New System.Drawing.Point(305, 200)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonControl.Text = "Cancelar"
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.TabIndex = 10
        '
        'ShortcutEditorForm
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(392, 235)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ExecuteFileTextBox)
        Me.Controls.Add(Me.ExecuteFileRadioButton)
        Me.Controls.Add(Me.MenuOptionComboBox)
        Me.Controls.Add(Me.MenuOptionRadioButton)
        Me.Controls.Add(Me.LongDescriptionTextBox)
        Me.Controls.Add(Me.LongDescriptionLabel)
        Me.Controls.Add(Me.ShortDescriptionTextBox)
        Me.Controls.Add(Me.ShortDescriptionLabel)
        Me.Controls.Add(Me.HintTextBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.CaptionTextBox)
        Me.Controls.Add(Me.CaptionLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShortcutEditorForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Acceso directo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents HintTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ShortDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ShortDescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LongDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents LongDescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MenuOptionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents MenuOptionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExecuteFileRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ExecuteFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button

End Class

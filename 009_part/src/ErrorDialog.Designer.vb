<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorDialog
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
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.xVerifyDuplicityForm = New System.Windows.Forms.Label()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IconPictureBox
        '
        Me.IconPictureBox.Image = System.Drawing.SystemIcons.Error.ToBitmap()
        Me.IconPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.IconPictureBox.Name = "IconPictureBox"
        Me.IconPictureBox.Size = New System.Drawing.Size(32, 32)
        Me.IconPictureBox.TabStop = False
        '
        'xVerifyDuplicityForm
        '
        Me.xVerifyDuplicityForm.Location = New System.Drawing.Point(56, 12)
        Me.xVerifyDuplicityForm.Name = "xVerifyDuplicityForm"
        Me.xVerifyDuplicityForm.Size = New System.Drawing.Size(316, 60)
        Me.xVerifyDuplicityForm.TabIndex = 0
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButtonControl.Location = New System.Drawing.Point(297, 82)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.TabIndex = 1
        Me.AcceptButtonControl.Text = "Aceptar"
        '
        'ErrorDialog
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 117)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.xVerifyDuplicityForm)
        Me.Controls.Add(Me.IconPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Welravia"
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents xVerifyDuplicityForm As System.Windows.Forms.Label
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button

End Class

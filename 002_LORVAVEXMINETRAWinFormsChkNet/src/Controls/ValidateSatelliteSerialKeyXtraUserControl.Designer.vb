Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ValidateSatelliteSerialKeyXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SerialKeyTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ValidateSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.StatusLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.ProductLinkLabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.SuspendLayout()
        '
        'SerialKeyTextEdit
        '
        Me.SerialKeyTextEdit.Location = New System.Drawing.Point(3, 3)
        Me.SerialKeyTextEdit.Name = "SerialKeyTextEdit"
        Me.SerialKeyTextEdit.Size = New System.Drawing.Size(214, 20)
        Me.SerialKeyTextEdit.TabIndex = 0
        '
        'ValidateSimpleButton
        '
        Me.ValidateSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Validate_16x16
        Me.ValidateSimpleButton.Location = New System.Drawing.Point(223, 1)
        Me.ValidateSimpleButton.Name = "ValidateSimpleButton"
        Me.ValidateSimpleButton.Size = New System.Drawing.Size(75, 23)
        Me.ValidateSimpleButton.TabIndex = 1
        Me.ValidateSimpleButton.Text = "Validar"
        '
        'StatusLabelControl
        '
        Me.StatusLabelControl.Location = New System.Drawing.Point(3, 29)
        Me.StatusLabelControl.Name = "StatusLabelControl"
        Me.StatusLabelControl.Size = New System.Drawing.Size(0, 13)
        Me.StatusLabelControl.TabIndex = 2
        '
        'ProductLinkLabelControl
        '
        Me.ProductLinkLabelControl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ProductLinkLabelControl.Location = New System.Drawing.Point(190, 29)
        Me.ProductLinkLabelControl.Name = "ProductLinkLabelControl"
        Me.ProductLinkLabelControl.Size = New System.Drawing.Size(108, 13)
        Me.ProductLinkLabelControl.TabIndex = 3
        Me.ProductLinkLabelControl.Text = "¿No tiene un serial?"
        '
        'ValidateSatelliteSerialKeyXtraUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ProductLinkLabelControl)
        Me.Controls.Add(Me.StatusLabelControl)
        Me.Controls.Add(Me.ValidateSimpleButton)
        Me.Controls.Add(Me.SerialKeyTextEdit)
        Me.Name = "ValidateSatelliteSerialKeyXtraUserControl"
        Me.Size = New System.Drawing.Size(301, 55)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialKeyTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ValidateSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents StatusLabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ProductLinkLabelControl As DevExpress.XtraEditors.LabelControl

End Class
End Namespace

Namespace Global.LORVAVEX.MINETRA.WinForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xEBC550010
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
        Me.MeasuredLabel = New System.Windows.Forms.Label()
        Me.MeasuredNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TemperatureLabel = New System.Windows.Forms.Label()
        Me.TemperatureNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.CoefficientLabel = New System.Windows.Forms.Label()
        Me.CoefficientNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ResultCaptionLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.CloseButtonControl = New System.Windows.Forms.Button()
        CType(Me.MeasuredNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TemperatureNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CoefficientNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MeasuredLabel
        '
        Me.MeasuredLabel.AutoSize = True
        Me.MeasuredLabel.Location = New System.Drawing.Point(12, 16)
        Me.MeasuredLabel.Name = "MeasuredLabel"
        Me.MeasuredLabel.Text = "Conductividad medida (µS/cm):"
        '
        'MeasuredNumericUpDown
        '
        Me.MeasuredNumericUpDown.DecimalPlaces = 2
        Me.MeasuredNumericUpDown.Location = New System.Drawing.Point(200, 13)
        Me.MeasuredNumericUpDown.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.MeasuredNumericUpDown.Name = "MeasuredNumericUpDown"
        Me.MeasuredNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.MeasuredNumericUpDown.TabIndex = 0
        '
        'TemperatureLabel
        '
        Me.TemperatureLabel.AutoSize = True
        Me.TemperatureLabel.Location = New System.Drawing.Point(12, 42)
        Me.TemperatureLabel.Name = "TemperatureLabel"
        Me.TemperatureLabel.Text = "Temperatura de la muestra (°C):"
        '
        'TemperatureNumericUpDown
        '
        Me.TemperatureNumericUpDown.DecimalPlaces = 1
        Me.TemperatureNumericUpDown.Location = New System.Drawing.Point(200, 39)
        Me.TemperatureNumericUpDown.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.TemperatureNumericUpDown.Name = "TemperatureNumericUpDown"
        Me.TemperatureNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.TemperatureNumericUpDown.TabIndex = 1
        Me.TemperatureNumericUpDown.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'CoefficientLabel
        '
        Me.CoefficientLabel.AutoSize = True
        Me.CoefficientLabel.Location = New System.Drawing.Point(12, 68)
        Me.CoefficientLabel.Name = "CoefficientLabel"
        Me.CoefficientLabel.Text = "Coeficiente de temperatura (%/°C):"
        '
        'CoefficientNumericUpDown
        '
        Me.CoefficientNumericUpDown.DecimalPlaces = 2
        Me.CoefficientNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CoefficientNumericUpDown.Location = New System.Drawing.Point(200, 65)
        Me.CoefficientNumericUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.CoefficientNumericUpDown.Name = "CoefficientNumericUpDown"
        Me.CoefficientNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.CoefficientNumericUpDown.TabIndex = 2
        Me.CoefficientNumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ResultCaptionLabel
        '
        Me.ResultCaptionLabel.AutoSize = True
        Me.ResultCaptionLabel.Location = New System.Drawing.Point(12, 100)
        Me.ResultCaptionLabel.Name = "ResultCaptionLabel"
        Me.ResultCaptionLabel.Text = "Conductividad a 25 °C (µS/cm):"
        '
        'ResultLabel
        '
        Me.ResultLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.ResultLabel.Location = New System.Drawing.Point(197, 97)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(123, 20)
        '
        'CloseButtonControl
        '
        Me.CloseButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButtonControl.Location = New System.Drawing.Point(245, 128)
        Me.CloseButtonControl.Name = "CloseButtonControl"
        Me.CloseButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CloseButtonControl.TabIndex = 3
        Me.CloseButtonControl.Text = "Cerrar"
        '
        'xEBC550010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButtonControl
        Me.ClientSize = New System.Drawing.Size(334, 163)
        Me.Controls.Add(Me.CloseButtonControl)
        Me.Controls.Add(Me.ResultLabel)
        Me.Controls.Add(Me.ResultCaptionLabel)
        Me.Controls.Add(Me.CoefficientNumericUpDown)
        Me.Controls.Add(Me.CoefficientLabel)
        Me.Controls.Add(Me.TemperatureNumericUpDown)
        Me.Controls.Add(Me.TemperatureLabel)
        Me.Controls.Add(Me.MeasuredNumericUpDown)
        Me.Controls.Add(Me.MeasuredLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xEBC550010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Conductímetro"
        CType(Me.MeasuredNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TemperatureNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CoefficientNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MeasuredLabel As System.Windows.Forms.Label
    Friend WithEvents MeasuredNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TemperatureLabel As System.Windows.Forms.Label
    Friend WithEvents TemperatureNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CoefficientLabel As System.Windows.Forms.Label
    Friend WithEvents CoefficientNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResultCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ResultLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButtonControl As System.Windows.Forms.Button

End Class
End Namespace

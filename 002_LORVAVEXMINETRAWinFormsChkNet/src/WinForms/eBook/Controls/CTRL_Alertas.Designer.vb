Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CTRL_Alertas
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
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.AlertsListView = New System.Windows.Forms.ListView()
        Me.TitleColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ValueColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.InstructionsTextBox = New System.Windows.Forms.TextBox()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.DismissButton = New System.Windows.Forms.Button()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TitleLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(242, 18)
        Me.TitleLabel.Text = "Alertas"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AlertsListView
        '
        Me.AlertsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TitleColumnHeader, Me.ValueColumnHeader})
        Me.AlertsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlertsListView.FullRowSelect = True
        Me.AlertsListView.HideSelection = False
        Me.AlertsListView.MultiSelect = False
        Me.AlertsListView.Name = "AlertsListView"
        Me.AlertsListView.TabIndex = 0
        Me.AlertsListView.View = System.Windows.Forms.View.Details
        '
        'TitleColumnHeader
        '
        Me.TitleColumnHeader.Text = "Alerta"
        Me.TitleColumnHeader.Width = 150
        '
        'ValueColumnHeader
        '
        Me.ValueColumnHeader.Text = "Valor"
        Me.ValueColumnHeader.Width = 70
        '
        'InstructionsTextBox
        '
        Me.InstructionsTextBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InstructionsTextBox.Multiline = True
        Me.InstructionsTextBox.Name = "InstructionsTextBox"
        Me.InstructionsTextBox.ReadOnly = True
        Me.InstructionsTextBox.Size = New System.Drawing.Size(242, 40)
        Me.InstructionsTextBox.TabIndex = 1
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.AutoSize = True
        Me.ButtonsPanel.Controls.Add(Me.CloseButton)
        Me.ButtonsPanel.Controls.Add(Me.DismissButton)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.TabIndex = 2
        '
        'CloseButton
        '
        Me.CloseButton.AutoSize = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.Text = "Cerrar"
        '
        'DismissButton
        '
        Me.DismissButton.AutoSize = True
        Me.DismissButton.Name = "DismissButton"
        Me.DismissButton.TabIndex = 1
        Me.DismissButton.Text = "Descartar"
        '
        'CTRL_Alertas
        '
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.AlertsListView)
        Me.Controls.Add(Me.InstructionsTextBox)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Name = "CTRL_Alertas"
        Me.Size = New System.Drawing.Size(242, 153)
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents AlertsListView As System.Windows.Forms.ListView
    Friend WithEvents TitleColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ValueColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents InstructionsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents DismissButton As System.Windows.Forms.Button

End Class
End Namespace

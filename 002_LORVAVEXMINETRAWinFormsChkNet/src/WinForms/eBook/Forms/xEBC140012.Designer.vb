Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xEBC140012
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
        Me.HelpsListView = New System.Windows.Forms.ListView()
        Me.CodeColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.DescriptionColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.TableColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpsListView
        '
        Me.HelpsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CodeColumnHeader, Me.DescriptionColumnHeader, Me.TableColumnHeader})
        Me.HelpsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpsListView.FullRowSelect = True
        Me.HelpsListView.HideSelection = False
        Me.HelpsListView.MultiSelect = False
        Me.HelpsListView.Name = "HelpsListView"
        Me.HelpsListView.TabIndex = 0
        Me.HelpsListView.View = System.Windows.Forms.View.Details
        '
        'CodeColumnHeader
        '
        Me.CodeColumnHeader.Text = "Clave"
        Me.CodeColumnHeader.Width = 100
        '
        'DescriptionColumnHeader
        '
        Me.DescriptionColumnHeader.Text = "Descripción"
        Me.DescriptionColumnHeader.Width = 220
        '
        'TableColumnHeader
        '
        Me.TableColumnHeader.Text = "Tabla"
        Me.TableColumnHeader.Width = 120
        '
        'ButtonsPanel
        '
        Me.ButtonsPanel.AutoSize = True
        Me.ButtonsPanel.Controls.Add(Me.CancelButtonControl)
        Me.ButtonsPanel.Controls.Add(Me.AcceptButtonControl)
        Me.ButtonsPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ButtonsPanel.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.TabIndex = 1
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.TabIndex = 1
        Me.CancelButtonControl.Text = "Cancelar"
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.TabIndex = 0
        Me.AcceptButtonControl.Text = "Aceptar"
        '
        'xEBC140012
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(464, 320)
        Me.Controls.Add(Me.HelpsListView)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.MinimizeBox = False
        Me.Name = "xEBC140012"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ayudas"
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpsListView As System.Windows.Forms.ListView
    Friend WithEvents CodeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button

End Class
End Namespace

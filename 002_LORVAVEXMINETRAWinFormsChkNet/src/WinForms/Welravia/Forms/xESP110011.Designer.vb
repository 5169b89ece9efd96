Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xESP110011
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
        Me.ProjectsListView = New System.Windows.Forms.ListView()
        Me.CodeColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.CommentColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ButtonsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.ButtonsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProjectsListView
        '
        Me.ProjectsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CodeColumnHeader, Me.NameColumnHeader, Me.CommentColumnHeader})
        Me.ProjectsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProjectsListView.FullRowSelect = True
        Me.ProjectsListView.HideSelection = False
        Me.ProjectsListView.MultiSelect = False
        Me.ProjectsListView.Name = "ProjectsListView"
        Me.ProjectsListView.TabIndex = 0
        Me.ProjectsListView.View = System.Windows.Forms.View.Details
        '
        'CodeColumnHeader
        '
        Me.CodeColumnHeader.Text = "Clave"
        Me.CodeColumnHeader.Width = 80
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "Proyecto"
        Me.NameColumnHeader.Width = 200
        '
        'CommentColumnHeader
        '
        Me.CommentColumnHeader.Text = "Comentario"
        Me.CommentColumnHeader.Width = 160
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
        'xESP110011
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(464, 300)
        Me.Controls.Add(Me.ProjectsListView)
        Me.Controls.Add(Me.ButtonsPanel)
        Me.MinimizeBox = False
        Me.Name = "xESP110011"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selección de proyecto"
        Me.ButtonsPanel.ResumeLayout(False)
        Me.ButtonsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProjectsListView As System.Windows.Forms.ListView
    Friend WithEvents CodeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents CommentColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button

End Class
End Namespace

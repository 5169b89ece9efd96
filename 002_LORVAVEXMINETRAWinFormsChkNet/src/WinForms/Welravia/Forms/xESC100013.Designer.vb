Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xESC100013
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
        Me.MenuToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewSubmenuButton = New System.Windows.Forms.ToolStripButton()
        Me.RenameButton = New System.Windows.Forms.ToolStripButton()
        Me.ActiveButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.MenuTreeView = New System.Windows.Forms.TreeView()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.MenuToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuToolStrip
        '
        Me.MenuToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewSubmenuButton, Me.RenameButton, Me.ActiveButton, Me.DeleteButton})
        Me.MenuToolStrip.Name = "MenuToolStrip"
        Me.MenuToolStrip.TabIndex = 0
        '
        'NewSubmenuButton
        '
        Me.NewSubmenuButton.Name = "NewSubmenuButton"
        Me.NewSubmenuButton.Text = "Nuevo submenú"
        '
        'RenameButton
        '
        Me.RenameButton.Name = "RenameButton"
        Me.RenameButton.Text = "Renombrar"
        '
        'ActiveButton
        '
        Me.ActiveButton.Name = "ActiveButton"
        Me.ActiveButton.Text = "Activar / desactivar"
        '
        'DeleteButton
        '
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Text = "Eliminar"
        '
        'MenuTreeView
        '
        Me.MenuTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuTreeView.HideSelection = False
        Me.MenuTreeView.Name = "MenuTreeView"
        Me.MenuTreeView.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.DescriptionLabel.Size = New System.Drawing.Size(484, 36)
        '
        'xESC100013
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 461)
        Me.Controls.Add(Me.MenuTreeView)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.MenuToolStrip)
        Me.MinimizeBox = False
        Me.Name = "xESC100013"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configuración del menú"
        Me.MenuToolStrip.ResumeLayout(False)
        Me.MenuToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents NewSubmenuButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RenameButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ActiveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuTreeView As System.Windows.Forms.TreeView
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label

End Class
End Namespace

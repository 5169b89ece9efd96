Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xEBC100013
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
        Me.BookLabel = New System.Windows.Forms.Label()
        Me.RecordsGridView = New System.Windows.Forms.DataGridView()
        Me.StatusLabel = New System.Windows.Forms.Label()
        CType(Me.RecordsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BookLabel
        '
        Me.BookLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.BookLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BookLabel.Name = "BookLabel"
        Me.BookLabel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.BookLabel.Size = New System.Drawing.Size(684, 26)
        Me.BookLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RecordsGridView
        '
        Me.RecordsGridView.AllowUserToAddRows = False
        Me.RecordsGridView.AllowUserToDeleteRows = False
        Me.RecordsGridView.BackgroundColor = System.Drawing.SystemColors.Window
        Me.RecordsGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordsGridView.Name = "RecordsGridView"
        Me.RecordsGridView.ReadOnly = True
        Me.RecordsGridView.RowHeadersVisible = False
        Me.RecordsGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RecordsGridView.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.StatusLabel.Size = New System.Drawing.Size(684, 22)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'xEBC100013
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 441)
        Me.Controls.Add(Me.RecordsGridView)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.BookLabel)
        Me.Name = "xEBC100013"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Libro"
        CType(Me.RecordsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BookLabel As System.Windows.Forms.Label
    Friend WithEvents RecordsGridView As System.Windows.Forms.DataGridView
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

End Class
End Namespace

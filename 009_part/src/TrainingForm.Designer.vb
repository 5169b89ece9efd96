<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrainingForm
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
        Me.ProjectsLabel = New System.Windows.Forms.Label()
        Me.ProjectsListView = New System.Windows.Forms.ListView()
        Me.AcceptButtonControl = New System.Windows.Forms.Button()
        Me.CancelButtonControl = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ProjectsLabel
        '
        Me.ProjectsLabel.Location = New System.Drawing.Point(12, 9)
        Me.ProjectsLabel.Name = "ProjectsLabel"
        Me.ProjectsLabel.Size = New System.Drawing.Size(360, 13)
        Me.ProjectsLabel.Text = "Seleccione el proyecto de entrenamiento:"
        '
        'ProjectsListView
        '
        Me.ProjectsListView.Location = New System.Drawing.Point(12, 28)
        Me.ProjectsListView.Name = "ProjectsListView"
        Me.ProjectsListView.Size = New System.Drawing.Size(360, 150)
        Me.ProjectsListView.FullRowSelect = True
        Me.ProjectsListView.HideSelection = False
        Me.ProjectsListView.MultiSelect = False
        Me.ProjectsListView.View = System.Windows.Forms.View.Details
        Me.ProjectsListView.TabIndex = 0
        '
        'AcceptButtonControl
        '
        Me.AcceptButtonControl.Location = New System.Drawing.Point(216, 190)
        Me.AcceptButtonControl.Name = "AcceptButtonControl"
        Me.AcceptButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.AcceptButtonControl.Text = "Abrir"
        Me.AcceptButtonControl.TabIndex = 1
        '
        'CancelButtonControl
        '
        Me.CancelButtonControl.Location = New System.Drawing.Point(297, 190)
        Me.CancelButtonControl.Name = "CancelButtonControl"
        Me.CancelButtonControl.Size = New System.Drawing.Size(75, 23)
        Me.CancelButtonControl.Text = "Cancelar"
        Me.CancelButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButtonControl.TabIndex = 2
        '
        'TrainingForm
        '
        Me.AcceptButton = Me.AcceptButtonControl
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButtonControl
        Me.ClientSize = New System.Drawing.Size(384, 225)
        Me.Controls.Add(Me.CancelButtonControl)
        Me.Controls.Add(Me.AcceptButtonControl)
        Me.Controls.Add(Me.ProjectsListView)
        Me.Controls.Add(Me.ProjectsLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TrainingForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proyecto de entrenamiento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProjectsLabel As System.Windows.Forms.Label
    Friend WithEvents ProjectsListView As System.Windows.Forms.ListView
    Friend WithEvents AcceptButtonControl As System.Windows.Forms.Button
    Friend WithEvents CancelButtonControl As System.Windows.Forms.Button

End Class

Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
''' <summary>
''' Picks a project among Projects; the open one (GLOBAL.CONFIG.ProjectCode) is selected when the
''' window opens. On Aceptar SelectedProject is the selected one (Nothing when none is).
''' </summary>
Public Class xESP110011

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Projects As List(Of CLS_ProjectInfo)

    Public Property SelectedProject As CLS_ProjectInfo

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' With no open project nothing is preselected; codes are compared ignoring case.
        Dim openProject As String = If(LORVAVEX.EVRERA.GLOBAL.CONFIG Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode)
        Me.ProjectsListView.BeginUpdate()
        If Me.Projects IsNot Nothing Then
            For Each project As CLS_ProjectInfo In Me.Projects
                Dim row As New ListViewItem(If(project.ProjectCode, String.Empty))
                row.SubItems.Add(If(project.ProjectName, String.Empty))
                row.SubItems.Add(If(project.Comment, String.Empty))
                row.Tag = project
                Me.ProjectsListView.Items.Add(row)
                ' Every project whose code matches is selected. If more than one matches,
                ' OnFormClosing takes the first selected item.
                If Not String.IsNullOrEmpty(openProject) AndAlso String.Equals(project.ProjectCode, openProject, StringComparison.OrdinalIgnoreCase) Then row.Selected = True
            Next
        End If
        Me.ProjectsListView.EndUpdate()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        ' SelectedProject is read only when closing with OK, so a cancel leaves it as the caller
        ' set it.
        If Me.DialogResult = DialogResult.OK Then
            Me.SelectedProject = If(Me.ProjectsListView.SelectedItems.Count > 0, CType(Me.ProjectsListView.SelectedItems(0).Tag, CLS_ProjectInfo), Nothing)
        End If
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub ProjectsListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ProjectsListView.DoubleClick
        ' A double-click with a selection acts as Aceptar. It closes with OK, and OnFormClosing
        ' then takes the first selected item; a double-click with no selection does nothing.
        If Me.ProjectsListView.SelectedItems.Count > 0 Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
End Namespace

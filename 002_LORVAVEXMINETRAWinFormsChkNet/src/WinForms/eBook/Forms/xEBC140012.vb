Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Forms
''' <summary>
''' Picks one of the project's help definitions (TABEST): the list shows them all with the one
''' whose Id is CurrentHelp selected; on Aceptar SelectedHelp is the selected one (Nothing when
''' none is).
''' </summary>
Public Class xEBC140012

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Id of the help to select when the window opens; 0 for none.
    ''' </summary>
    Public Property CurrentHelp As Integer

    Public Property SelectedHelp As CLS_TabEstInfo

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.HelpsListView.BeginUpdate()
        For Each help As CLS_TabEstInfo In New CLS_HELP().FindBy(Nothing)
            Dim row As New ListViewItem(help.Code)
            row.SubItems.Add(help.Description)
            row.SubItems.Add(help.TableName)
            row.Tag = help
            Me.HelpsListView.Items.Add(row)
            If help.Id = Me.CurrentHelp Then row.Selected = True
        Next
        Me.HelpsListView.EndUpdate()
        If Me.HelpsListView.SelectedItems.Count > 0 Then Me.HelpsListView.SelectedItems(0).EnsureVisible()
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        If Me.DialogResult = DialogResult.OK Then
            Me.SelectedHelp = If(Me.HelpsListView.SelectedItems.Count > 0, CType(Me.HelpsListView.SelectedItems(0).Tag, CLS_TabEstInfo), Nothing)
        End If
        MyBase.OnFormClosing(e)
    End Sub

    Private Sub HelpsListView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles HelpsListView.DoubleClick
        If Me.HelpsListView.SelectedItems.Count > 0 Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
End Namespace

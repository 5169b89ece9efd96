Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia.Forms
''' <summary>
''' The program's menu (NIVMEN00) as a tree, each entry with its option's type, greyed out when it
''' is not active. Adds submenus, renames entries, switches them on and off and deletes them (an
''' entry goes with everything under it).
''' </summary>
Public Class xESC100013

    ''' <summary>
    ''' The menu data layer every handler goes through; each change is saved with it and then
    ''' followed by LoadTree, so the tree always shows the table as just read rather than an edited
    ''' copy.
    ''' </summary>
    Private ReadOnly m_Menu As New CLS_MENU()

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' Id 0 matches no entry, so the window opens with nothing selected and the buttons that
        ' need an entry disabled.
        Me.LoadTree(0)
    End Sub

    ''' <summary>
    ''' Fills the tree from the menu table and selects the entry SelectId.
    ''' </summary>
    Private Sub LoadTree(ByVal SelectId As Integer)
        Dim table As DataTable = m_Menu.GetTreeMenuTable()
        ' Two passes: the first makes a node for every row, keyed by Id; the second hangs each
        ' node under its parent. This way a child row read before its parent row still finds it.
        Dim nodes As New Dictionary(Of Integer, TreeNode)
        Me.MenuTreeView.BeginUpdate()
        Me.MenuTreeView.Nodes.Clear()
        For Each row As DataRow In table.Rows
            Dim caption As String = CellText(row, "Opcion00")
            If CellText(row, "OptionType").Length > 0 Then caption = String.Format("{0} [{1}]", caption, CellText(row, "OptionType"))
            Dim node As New TreeNode(caption) With {.Tag = row}
            ' A null Activa00 counts as inactive, the same as False.
            If IsDBNull(row("Activa00")) OrElse Not CBool(row("Activa00")) Then node.ForeColor = SystemColors.GrayText
            nodes(CInt(row("Id"))) = node
        Next
        For Each row As DataRow In table.Rows
            ' A null IdPadre00 becomes 0. A row whose parent Id has no node becomes a root entry;
            ' for example, IdPadre00 7 with no row 7 shows at the top level.
            Dim parentId As Integer = If(IsDBNull(row("IdPadre00")), 0, CInt(row("IdPadre00")))
            Dim node = nodes(CInt(row("Id")))
            If nodes.ContainsKey(parentId) Then nodes(parentId).Nodes.Add(node) Else Me.MenuTreeView.Nodes.Add(node)
        Next
        Me.MenuTreeView.EndUpdate()
        ' SelectId 0, or an Id that is no longer in the table (as after a delete), leaves nothing
        ' selected.
        If nodes.ContainsKey(SelectId) Then
            Me.MenuTreeView.SelectedNode = nodes(SelectId)
            nodes(SelectId).EnsureVisible()
        End If
        ' When no node is selected no AfterSelect fires, so the description and buttons are reset
        ' here directly.
        Me.ShowSelected()
    End Sub

    Private Shared Function CellText(ByVal Row As DataRow, ByVal Column As String) As String
        ' Null cells read as empty and the rest are trimmed, so padded values show and compare
        ' without their spaces.
        Return If(IsDBNull(Row(Column)), String.Empty, Row(Column).ToString().Trim())
    End Function

    Private Function SelectedRow() As DataRow
        If Me.MenuTreeView.SelectedNode Is Nothing Then Return Nothing
        ' Each node's Tag holds the DataRow that LoadTree built it from.
        Return CType(Me.MenuTreeView.SelectedNode.Tag, DataRow)
    End Function

    Private Sub ShowSelected()
        Dim row = Me.SelectedRow()
        Me.DescriptionLabel.Text = If(row Is Nothing, String.Empty, CellText(row, "Descri00"))
        Me.RenameButton.Enabled = row IsNot Nothing
        Me.ActiveButton.Enabled = row IsNot Nothing
        Me.DeleteButton.Enabled = row IsNot Nothing
    End Sub

    Private Sub MenuTreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles MenuTreeView.AfterSelect
        Me.ShowSelected()
    End Sub

    ''' <summary>
    ''' Asks for a name that none of the entries at that level has (xSaveAs); Nothing when cancelled.
    ''' </summary>
    Private Function AskName(ByVal Siblings As TreeNodeCollection, ByVal Except As TreeNode) As String
        Using dialog As New LORVAVEX.MINETRA.WinForms.Common.Forms.xSaveAs
            ' The node being renamed is left out of the names to avoid, so keeping its current
            ' name is accepted.
            dialog.NotAllowedNames = Siblings.Cast(Of TreeNode).Where(Function(n) n IsNot Except).Select(Function(n) CellText(CType(n.Tag, DataRow), "Opcion00")).ToList()
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
            Return dialog.SelectedName
        End Using
    End Function

    Private Sub NewSubmenuButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NewSubmenuButton.Click
        Dim parent = Me.SelectedRow()
        ' With nothing selected, the new submenu goes at the top level and its name is checked
        ' against the root entries.
        Dim name As String = Me.AskName(If(Me.MenuTreeView.SelectedNode Is Nothing, Me.MenuTreeView.Nodes, Me.MenuTreeView.SelectedNode.Nodes), Nothing)
        If name Is Nothing Then Return
        Dim parentId As Integer = If(parent Is Nothing, 0, CInt(parent("Id")))
        ' The submenu takes its parent's ProgramCode; at the top level it gets an empty one.
        Dim programCode As String = If(parent Is Nothing, String.Empty, CellText(parent, "ProgramCode00"))
        ' The value CreateMenuItem returns is used as the Id to select after reloading.
        Me.LoadTree(m_Menu.CreateMenuItem(String.Empty, parentId, name, name, programCode))
    End Sub

    Private Sub RenameButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RenameButton.Click
        Dim node = Me.MenuTreeView.SelectedNode
        ' RenameButton is enabled only while an entry is selected (ShowSelected), so node is set
        ' here.
        Dim name As String = Me.AskName(If(node.Parent Is Nothing, Me.MenuTreeView.Nodes, node.Parent.Nodes), node)
        If name Is Nothing Then Return
        ' The entry is read again from the table and only its name is changed before saving, so
        ' the rest of its stored values stay as they are.
        Dim info As CLS_MenuInfo = m_Menu.GetEntityObject(CInt(Me.SelectedRow()("Id")))
        info.OptionName = name
        m_Menu.Save(info, Nothing)
        Me.LoadTree(info.Id)
    End Sub

    Private Sub ActiveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ActiveButton.Click
        Dim info As CLS_MenuInfo = m_Menu.GetEntityObject(CInt(Me.SelectedRow()("Id")))
        ' Flips the stored flag. The tree greys the entry out on reload when it is inactive.
        info.IsActive = Not info.IsActive
        m_Menu.Save(info, Nothing)
        Me.LoadTree(info.Id)
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton.Click
        Dim row = Me.SelectedRow()
        ' Any answer but Yes leaves the menu untouched.
        If MessageBox.Show(String.Format("¿Eliminar {0} y todo lo que contiene?", CellText(row, "Opcion00")), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        m_Menu.Delete(CInt(row("Id")))
        ' The deleted Id is gone, so nothing is selected after the reload.
        Me.LoadTree(0)
    End Sub

End Class
End Namespace

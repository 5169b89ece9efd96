' Shows a tree of folders and items built from a DataTable whose rows point to a parent through
' CECFALTEM and are keyed by CECCONKEY, under a root node PERSONAL tagged 0. On Load, the table
' given through SetFolderTable is used, or one is fetched if none was given, and LoadChildNodes
' recurses down from key 0. Drags start only while drops are enabled. OnTreeDragOver selects the
' node under the pointer as the target and refuses items and the dragged node's own subtree.
' OnTreeDragDrop then saves the new parent key to CECCONMAEITE through MoveNodes before placing
' the node under its new parent in the tree.
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.EVRERA.Classes

Imports LORVAVEX.MINETRA.DataCommon
Imports LORVAVEX.MINETRA.BusinessLogic
Imports LORVAVEX.MINETRA.WinForms

Public NotInheritable Class FolderManagerForm
    Inherits eBookGeneralRibbonForm

#Region "Variables Privadas"
    Private isClosing As Boolean = False 'Es cuando ya es cerrado
#End Region

    Public Sub New()
        MyBase.new()
        InitializeComponent()
    End Sub

#Region "Variables Privadas para Manejo del Form"
    ''' <summary>
    ''' Source rows for the tree. SetFolderTable fills it; if it is still Nothing at load time,
    ''' LoadFolderOrganization fetches it.
    ''' </summary>
    Private dtTableroControl As DataTable
#End Region

    ''' <summary>
    ''' Only takes effect if called before the form loads, because LoadFolderOrganization reads this
    ''' field once, during Load.
    ''' </summary>
    Public Sub SetFolderTable(ByVal dt As DataTable)
        Me.dtTableroControl = dt
    End Sub

#Region "Eventos del Form"
    ' Load Method for the Form
    ' Preload the Values into the controls
    Private Sub FolderManagerForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name
        Me.FolderTree.AllowDrop = True
        Me.FolderTree.HideSelection = False
        Call LoadFolderOrganization()
    End Sub
    Private Sub FolderManagerForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'This method is used to capture a key being pressed when the form has the focus
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the form by disposing it directly.
            Me.Dispose()
        End If
    End Sub

    Public Sub OnTreeItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles FolderTree.ItemDrag
        ' Drags start only while the ribbon toggle has drops enabled, so locking the tree stops
        ' new moves at their source.
        If Me.FolderTree.AllowDrop = True Then
            Me.DoDragDrop(e.Item, DragDropEffects.Move)
        End If
    End Sub
    Public Sub OnTreeDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FolderTree.DragEnter
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Public Sub OnTreeDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FolderTree.DragOver
        Dim newSelect As TreeNode
        Dim movingNode As TreeNode
        If (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True)) Then
            Dim tv As TreeView = DirectCast(sender, TreeView)
            Dim pt As Point = DirectCast(sender, TreeView).PointToClient(New Point(e.X, e.Y))
            ' The node under the pointer becomes the selection, which OnTreeDragDrop later reads
            ' as the drop target. Nothing means empty space, which falls through to Move and drops
            ' at the top level.
            newSelect = DirectCast(tv.GetNodeAt(pt), TreeNode)
            If tv IsNot newSelect Then
                tv.SelectedNode = newSelect
                'Solo insertar dentro de un Rol o Perfil
                If ((newSelect IsNot Nothing) AndAlso (newSelect.ImageIndex = 1)) Then
                    ' ImageIndex 1 marks a non-folder item from LoadChildNodes, so nothing may be
                    ' dropped into it.
                    e.Effect = DragDropEffects.None
                    Exit Sub
                Else
                    movingNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
                    ' Walk up from the target: meeting the dragged node means the target is that
                    ' node or one of its descendants, where a move would detach the subtree from
                    ' the tree.
                    While (newSelect IsNot Nothing)
                        If newSelect Is movingNode Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If

                        newSelect = newSelect.Parent

                    End While
                End If
            End If

            e.Effect = DragDropEffects.Move
        End If
    End Sub
    Public Sub OnTreeDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles FolderTree.DragDrop
        If (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True)) Then
            Dim tv As TreeView = (DirectCast(sender, TreeView))
            Dim movingNode As TreeNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            Dim newSelect As TreeNode = tv.SelectedNode

            ' Saves the new parent key in the database and, if the top-level update succeeds,
            ' removes the node from the tree.
            MoveNodes(movingNode, newSelect, True)
            ' If the top-level update threw, MoveNodes skipped Remove, so the node is still
            ' attached and the tree is left as it was.
            If movingNode.TreeView IsNot Nothing Then
                Exit Sub
            End If

            'Anade Nodo
            If newSelect Is Nothing Then
                ' With no target, the database was given parent key 0, the same key as the
                ' PERSONAL root.
                tv.Nodes.Add(movingNode)
            Else
                'it's a leaf
                If newSelect.GetNodeCount(True) = 0 Then
                    Dim parent As TreeNode
                    ' Either branch adds the moved node to the target's own Nodes, matching the
                    ' parent key just stored.
                    Dim dragIndex As Integer = newSelect.Index + 1
                    parent = newSelect.Parent
                    newSelect.Nodes.Insert(dragIndex, movingNode)
                Else
                    'It's node with a child
                    newSelect.Nodes.Add(movingNode)
                End If
            End If

            movingNode.EnsureVisible()
            tv.SelectedNode = movingNode
        End If
    End Sub

    Private Sub MoveNodes(ByVal movingNode As TreeNode, ByVal parentNode As TreeNode, ByVal bMainNodeFlag As Boolean)
        ' Tags hold CECCONKEY values: the moving node's own key picks the row to update, and the
        ' target's key becomes its new parent.
        Dim ParentNodeKey As String = CStr(movingNode.Tag)
        Dim TableroKey As String = Nothing
        If parentNode IsNot Nothing Then
            TableroKey = CStr(parentNode.Tag)
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Single quotes are doubled before being spliced into the SQL literal, so a key of O'B is
        ' written as 'O''B'.
        Try
            ' A missing or blank target key becomes 0, the key of the PERSONAL root whose children
            ' LoadFolderOrganization loads.
            If TableroKey Is Nothing Then
                TableroKey = "0"
            End If
            If TableroKey.Trim.Length = 0 Then
                TableroKey = "0"
            End If
            ' update parent of node in database
            SqlHelper.ExecuteNonQuery("UPDATE CECCONMAEITE SET CECFALTEM='" & _
                                      TableroKey.Replace("'", "''") & _
                                      "' WHERE CECCONKEY='" & _
                                      If(ParentNodeKey, "").Replace("'", "''") & _
                                      "'", CONFIG.SystemConnectionString)

            Dim childNode As Integer
            ' Each child is saved again with the moving node as its parent, depth first, with the
            ' flag False so children stay attached and travel with the node.
            For childNode = 1 To movingNode.GetNodeCount(False)

                MoveNodes(movingNode.Nodes(childNode - 1), movingNode, False)

            Next childNode

            ' remove if neccessary

            If bMainNodeFlag = True Then
                ' Only the top call detaches the node, and OnTreeDragDrop relies on this to decide
                ' whether to re-add it.
                movingNode.Remove()
            End If

        Catch ex As Exception

            ' The error is reported, not rethrown, and leaves this node attached.
            MessageBox.Show("Error Cambiando el Parent del Node: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub DeleteNodes(ByVal movingNode As TreeNode)
        'Accdes al Objeto
        Dim objItem As New LORVAVEX.EVRERA.Classes.CLS_ITEMS
        ' The key conversion sits outside the Try, so a non-numeric tag throws to the caller
        ' instead of showing the message.
        objItem.ID = CInt(movingNode.Tag)
        Try
            Dim nodeCount As Integer
            Dim i As Integer
            'Borrar recursivamente
            nodeCount = movingNode.GetNodeCount(False)
            ' Children are deleted before their parent, depth first. A failing child is reported
            ' and its parent is still deleted.
            For i = 1 To nodeCount
                DeleteNodes(movingNode.Nodes(i - 1))
            Next
            objItem.Deleted()
        Catch ex As Exception
            MessageBox.Show("Error Borrando el Node: " & movingNode.Text & " " & ex.Message)
        End Try
    End Sub

    Private Sub LoadFolderOrganization()
        Try
            'Limpiar el arbol
            Me.FolderTree.Nodes.Clear()
            If Me.dtTableroControl Is Nothing Then
                Me.dtTableroControl = LORVAVEX.MINETRA.CoreFoundation.eBook.CLS_TABLEROCONTROL.getAllTablerosandFolders
            End If
            'Agregar Nodo del Master Propio
            Dim SubRoot As New TreeNode("PERSONAL")
            ' Key 0 ties the root to rows whose CECFALTEM is 0, and it is also the key MoveNodes
            ' stores for drops with no target.
            SubRoot.Tag = 0
            Me.FolderTree.Nodes.Add(SubRoot)

            'Cargar toda la organizacion comenzando de la raiz
            Call LoadChildNodes(SubRoot, 0)


            SubRoot.ImageIndex = 0
            SubRoot.Expand()
        Catch ex As Exception
            MessageBox.Show("Error Cargando Porfolios o Folder:" & ex.Message)
        End Try

    End Sub
    Private Sub LoadChildNodes(ByVal sRoot As TreeNode, ByVal iTableroKey As Integer)
        Try
            'Cargar los Tableros o Folders
            Dim foundRows() As Data.DataRow
            ' For key 5 the filter is CECFALTEM = 5, sorted by CECACCTOD, the column also shown as
            ' node text, so siblings appear in that column's order.
            foundRows = Me.dtTableroControl.Select("CECFALTEM = " & iTableroKey.ToString(), "CECACCTOD")
            Dim hIndex As Integer
            For hIndex = 0 To foundRows.Length - 1
                Dim childRows As Data.DataRow
                childRows = foundRows(hIndex)
                Dim iTableroKeyAlt As Integer = CType(childRows("CECCONKEY"), Integer)

                Dim sBranch As New TreeNode(childRows("CECACCTOD").ToString.Trim)


                sRoot.Nodes.Add(sBranch)
                'DETERMINAR si es un Folder
                If childRows("CECFALIND").ToString.Trim.ToUpper = "S" Then
                    ' Folders are flagged S, compared trimmed and case-insensitively, and are
                    ' recursed into with their own key. The data must form a tree, since a row
                    ' leading back to itself would recurse without end.
                    sBranch.ImageIndex = 0
                    sBranch.SelectedImageIndex = 0
                    LoadChildNodes(sBranch, iTableroKeyAlt)
                Else
                    ' Image 1 marks an item, which OnTreeDragOver refuses as a drop target.
                    sBranch.ImageIndex = 1
                    sBranch.SelectedImageIndex = 1

                End If

                ' The raw column value is kept as the tag, and MoveNodes and DeleteNodes convert
                ' it back with CStr and CInt.
                sBranch.Tag = childRows("CECCONKEY")
            Next
        Catch ex As Exception
            MessageBox.Show("Error Cargando Organizacion jerarquica " & ex.Message)
        End Try

    End Sub

    Private Sub DragToggleButton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DragToggleButton.ItemClick
        'Habilitar Drag Drops
        Try
            ' The caption names the next action: while it reads Desbloquear, drops are off, so a
            ' click turns them on and shows Personalizar.
            If DragToggleButton.Caption = "Desbloquear" Then
                DragToggleButton.Caption = "Personalizar"
                Me.FolderTree.AllowDrop = True
                DragToggleButton.LargeImageIndex = 1
            Else
                DragToggleButton.Caption = "Desbloquear"
                FolderTree.AllowDrop = False
                DragToggleButton.LargeImageIndex = 2
            End If
        Catch ex As Exception
            MessageBox.Show("Error Habilitando Control de Organizacion: " + ex.Message)
        End Try
    End Sub
#End Region
End Class

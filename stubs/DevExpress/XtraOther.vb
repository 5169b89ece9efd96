' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraNavBar (a panel of groups and their links), DevExpress.XtraVerticalGrid (caption and
' value rows in a DataGridView) and DevExpress.XtraSplashScreen (a wait form shown while work runs).
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraNavBar

    Public Enum NavBarGroupStyle
        [Default]
        LargeIconsText
        SmallIconsText
    End Enum

    Public Enum NavBarViewKind
        [Default]
        ExplorerBar
        SideBar
        NavigationPane
    End Enum

    Public Enum NavPaneState
        Expanded
        Collapsed
    End Enum

    Public Class NavBarImageOptions
        Public Property LargeImageIndex As Integer = -1
        Public Property SmallImageIndex As Integer = -1
    End Class

    Public Class OptionsNavPane
        Public Property ExpandButtonMode As ExpandButtonMode
        Public Property ExpandedWidth As Integer = 180
        Public Property NavPaneState As NavPaneState
    End Class

    Public Class NavBarLinkEventArgs
        Inherits EventArgs
        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub
        Public ReadOnly Property Link As NavBarItemLink
    End Class

    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    ''' <summary>An entry of a navigation bar; clicking one of its links raises LinkClicked with the item as sender.</summary>
    Public Class NavBarItem
        Inherits Component

        Public Event LinkClicked As NavBarLinkEventHandler

        Public Property Name As String = String.Empty
        Public Property Caption As String = String.Empty
        Public Property Hint As String
        Public Property Tag As Object
        Public Property LargeImage As Image
        Public Property SmallImage As Image
        Public ReadOnly Property ImageOptions As New NavBarImageOptions
        Public ReadOnly Property Links As New List(Of NavBarItemLink)

        Friend Sub RaiseLinkClicked(link As NavBarItemLink)
            RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(link))
        End Sub
    End Class

    Public Class NavBarItemLink
        Public Sub New(item As NavBarItem)
            Me.Item = item
            item.Links.Add(Me)
        End Sub

        Public ReadOnly Property Item As NavBarItem

        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property

        Public Sub PerformClick()
            Item.RaiseLinkClicked(Me)
        End Sub
    End Class


    Public Class NavBarGroup
        Inherits Component

        Public Property Name As String = String.Empty
        Public Property Caption As String = String.Empty
        Public Property Hint As String
        Public Property Expanded As Boolean
        Public Property GroupStyle As NavBarGroupStyle
        Public ReadOnly Property ImageOptions As New NavBarImageOptions
        Public ReadOnly Property ItemLinks As New NotifyingCollection(Of NavBarItemLink)

        ''' <summary>Adds a new item to the group and returns its link.</summary>
        Public Function AddItem() As NavBarItemLink
            Dim link As New NavBarItemLink(New NavBarItem())
            ItemLinks.Add(link)
            Return link
        End Function
    End Class

    Public Class NavBarHitInfo
        Public Property Link As NavBarItemLink
        Public Property Group As NavBarGroup
    End Class

    ''' <summary>
    ''' A navigation bar: each group is a header and, expanded, its links as link labels. A button at the top
    ''' opens and closes the pane when it is a navigation pane.
    ''' </summary>
    Public Class NavBarControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _content As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        Private ReadOnly _toggle As New Button() With {.Dock = DockStyle.Top, .Height = 24, .Text = "»"}
        Private _collapsedWidth As Integer

        Public Sub New()
            Controls.Add(_content)
            Controls.Add(_toggle)
            AddHandler _toggle.Click, AddressOf Toggle_Click
            AddHandler Groups.Changed, Sub() ShowGroups()
            AddHandler _content.MouseUp, Sub(sender, e) OnMouseUp(e)
        End Sub

        Public ReadOnly Property Groups As New NotifyingCollection(Of NavBarGroup)
        Public ReadOnly Property Items As New NotifyingCollection(Of NavBarItem)
        Public ReadOnly Property OptionsNavPane As New OptionsNavPane
        Public Property ActiveGroup As NavBarGroup
        Public Property ContentButtonHint As String
        Public Property LargeImages As Object
        Public Property SmallImages As Object
        Public Property PaintStyleKind As NavBarViewKind

        ''' <summary>The link or group header at a point of the control.</summary>
        Public Function CalcHitInfo(pt As Point) As NavBarHitInfo
            Dim info As New NavBarHitInfo()
            Dim hit = _content.GetChildAtPoint(_content.PointToClient(PointToScreen(pt)))
            If hit IsNot Nothing Then
                info.Link = TryCast(hit.Tag, NavBarItemLink)
                info.Group = TryCast(hit.Tag, NavBarGroup)
                If info.Link IsNot Nothing Then info.Group = Groups.FirstOrDefault(Function(g) g.ItemLinks.Contains(info.Link))
            End If
            Return info
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _toggle.Visible = PaintStyleKind = NavBarViewKind.NavigationPane
            _collapsedWidth = Width
            If OptionsNavPane.NavPaneState = NavPaneState.Expanded Then Width = OptionsNavPane.ExpandedWidth
            ShowGroups()
        End Sub

        Private Sub Toggle_Click(sender As Object, e As EventArgs)
            Dim collapsed = OptionsNavPane.NavPaneState = NavPaneState.Collapsed
            OptionsNavPane.NavPaneState = If(collapsed, NavPaneState.Expanded, NavPaneState.Collapsed)
            Width = If(collapsed, OptionsNavPane.ExpandedWidth, Math.Max(_collapsedWidth, _toggle.PreferredSize.Width))
            _toggle.Text = If(collapsed, "«", "»")
        End Sub

        Private Sub ShowGroups()
            _content.Controls.Clear()
            For Each group In Groups
                RemoveHandler group.ItemLinks.Changed, AddressOf OnLinksChanged
                AddHandler group.ItemLinks.Changed, AddressOf OnLinksChanged
                Dim header As New Label() With {.Text = group.Caption, .Tag = group, .AutoSize = True, .Font = New Font(Font, FontStyle.Bold), .Margin = New Padding(3, 8, 3, 3)}
                AddHandler header.Click, Sub()
                                             group.Expanded = Not group.Expanded
                                             ShowGroups()
                                         End Sub
                Forward(header)
                _content.Controls.Add(header)
                If Not group.Expanded AndAlso group IsNot ActiveGroup Then Continue For
                For Each link In group.ItemLinks
                    ' Only the item's SmallImage is shown; ImageOptions indexes, LargeImage and
                    ' the control's LargeImages and SmallImages lists are ignored, unlike
                    ' DevExpress, which can draw a link's image from an index into those lists.
                    Dim shown As New LinkLabel() With {.Text = link.Caption, .Tag = link, .AutoSize = True, .Image = link.Item.SmallImage, .ImageAlign = ContentAlignment.MiddleLeft}
                    Dim clicked = link
                    AddHandler shown.LinkClicked, Sub(s, e)
                                                      If e.Button = MouseButtons.Left Then clicked.PerformClick()
                                                  End Sub
                    Forward(shown)
                    _content.Controls.Add(shown)
                Next
            Next
        End Sub

        Private Sub OnLinksChanged(sender As Object, e As EventArgs)
            ShowGroups()
        End Sub

        ''' <summary>A mouse button released on a child is reported as released on this control, at the same place.</summary>
        Private Sub Forward(child As Control)
            AddHandler child.MouseUp, Sub(sender, e)
                                          Dim pt = PointToClient(child.PointToScreen(e.Location))
                                          OnMouseUp(New MouseEventArgs(e.Button, e.Clicks, pt.X, pt.Y, e.Delta))
                                      End Sub
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraVerticalGrid.Rows

    Public Class RowProperties
        Public Property Caption As String = String.Empty
        Public Property FieldName As String
        Public Property Value As Object
        Public Property AllowEdit As Boolean = True
        Public Property RowEdit As RepositoryItem
    End Class

    Public Class BaseRow
        Public ReadOnly Property Properties As New RowProperties
        Public ReadOnly Property ChildRows As New List(Of BaseRow)
    End Class

    Public Class EditorRow
        Inherits BaseRow
    End Class

    Public Class CategoryRow
        Inherits BaseRow
        Public Sub New(caption As String)
            Properties.Caption = caption
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraVerticalGrid

    ''' <summary>A grid of rows: a category row spans the grid in bold, an editor row shows caption and value.</summary>
    Public Class VGridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _grid As New DataGridView() With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .ColumnHeadersVisible = False, .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells, .BackgroundColor = SystemColors.Window}

        Public Sub New()
            _grid.Columns.Add(New DataGridViewTextBoxColumn() With {.ReadOnly = True, .Width = 150})
            _grid.Columns.Add(New DataGridViewTextBoxColumn() With {.Width = 300, .DefaultCellStyle = New DataGridViewCellStyle() With {.WrapMode = DataGridViewTriState.True}})
            Controls.Add(_grid)
            AddHandler _grid.CellContentClick, AddressOf Grid_CellContentClick
            AddHandler Rows.Changed, Sub() ShowRows()
        End Sub

        Public ReadOnly Property Rows As New NotifyingCollection(Of Global.DevExpress.XtraVerticalGrid.Rows.BaseRow)
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection

        Public Property RecordWidth As Integer
            Get
                Return _grid.Columns(1).Width
            End Get
            Set(value As Integer)
                _grid.Columns(1).Width = Math.Max(20, value)
            End Set
        End Property

        Public Sub BestFit()
            ShowRows()
            _grid.Columns(0).Width = _grid.Columns(0).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub ShowRows()
            _grid.Rows.Clear()
            For Each row In Rows
                AddRow(row)
            Next
        End Sub

        Private Sub AddRow(row As Global.DevExpress.XtraVerticalGrid.Rows.BaseRow)
            Dim index = _grid.Rows.Add(row.Properties.Caption, row.Properties.Value)
            Dim shown = _grid.Rows(index)
            shown.Tag = row
            If TypeOf row Is Global.DevExpress.XtraVerticalGrid.Rows.CategoryRow Then
                shown.DefaultCellStyle.Font = New Font(_grid.Font, FontStyle.Bold)
                shown.DefaultCellStyle.BackColor = SystemColors.Control
                shown.ReadOnly = True
            Else
                shown.Cells(1).ReadOnly = Not row.Properties.AllowEdit OrElse (row.Properties.RowEdit IsNot Nothing AndAlso row.Properties.RowEdit.ReadOnly)
                If TypeOf row.Properties.RowEdit Is RepositoryItemHyperLinkEdit Then
                    shown.Cells(1) = New DataGridViewLinkCell() With {.Value = row.Properties.Value}
                End If
            End If
            For Each child In row.ChildRows
                AddRow(child)
            Next
        End Sub

        Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex <> 1 Then Return
            Dim cell = TryCast(_grid.Rows(e.RowIndex).Cells(1), DataGridViewLinkCell)
            If cell IsNot Nothing AndAlso cell.Value IsNot Nothing AndAlso Not IsDBNull(cell.Value) Then Process.Start(cell.Value.ToString())
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraSplashScreen

    ''' <summary>Shows a wait form (of the type given) while work runs on the calling thread.</summary>
    Public Class SplashScreenManager
        Inherits Component

        Private ReadOnly _owner As Control
        Private ReadOnly _formType As Type
        Private _form As Form

        ''' <summary>
        ''' useFadeIn, useFadeOut and parentType are ignored, so the form appears and closes without
        ''' any fade.
        ''' </summary>
        Public Sub New(owner As Control, formType As Type, useFadeIn As Boolean, useFadeOut As Boolean, parentType As Type)
            _owner = owner
            _formType = formType
        End Sub

        Public Sub ShowWaitForm()
            If _form IsNot Nothing Then Return
            _form = CType(Activator.CreateInstance(_formType), Form)
            _form.StartPosition = FormStartPosition.CenterParent
            _form.TopMost = True
            ' The form lives on the calling thread and repaints only through these Refresh calls,
            ' unlike DevExpress, which runs the wait form on a thread of its own so it keeps
            ' painting while the caller is busy.
            _form.Show(_owner?.FindForm())
            _form.Refresh()
        End Sub

        Public Sub CloseWaitForm()
            If _form Is Nothing Then Return
            _form.Close()
            _form.Dispose()
            _form = Nothing
        End Sub

        Public Sub SetWaitFormCaption(caption As String)
            Dim waitForm = TryCast(_form, Global.DevExpress.XtraWaitForm.WaitForm)
            If waitForm IsNot Nothing Then waitForm.SetCaption(caption) Else If _form IsNot Nothing Then _form.Text = caption
            _form?.Refresh()
        End Sub

        Public Sub SetWaitFormDescription(description As String)
            TryCast(_form, Global.DevExpress.XtraWaitForm.WaitForm)?.SetDescription(description)
            _form?.Refresh()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraWaitForm

    ''' <summary>The base of a wait form given to a SplashScreenManager: a caption and a description.</summary>
    Public Class WaitForm
        Inherits Global.DevExpress.XtraEditors.XtraForm

        Private ReadOnly _caption As New Label() With {.Dock = DockStyle.Top, .Height = 28, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly _description As New Label() With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ShowInTaskbar = False
            ClientSize = New Size(300, 80)
            Controls.Add(_description)
            Controls.Add(_caption)
        End Sub

        Public Overridable Sub SetCaption(caption As String)
            _caption.Text = caption
        End Sub

        Public Overridable Sub SetDescription(description As String)
            _description.Text = description
        End Sub
    End Class

End Namespace

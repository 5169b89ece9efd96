' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraBars: bar items and their links. A link shows as a tool strip item (a button on a
' bar, an entry in a menu); clicking it raises the item's ItemClick.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Enum BarItemLinkAlignment
        [Default]
        Left
        Right
        Far
    End Enum

    Public Enum BarButtonStyle
        [Default]
        Check
        DropDown
        CheckDropDown
    End Enum

    Public Enum MenuDrawMode
        [Default]
        SmallImagesText
        LargeImagesText
        LargeImagesTextDescription
        LargeImagesTextInMenu
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        PaintStyle = 2
        KeyTip = 4
    End Enum

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class

    Public Class BarItemImageOptions
        Public Property Image As Image
        Public Property LargeImage As Image
        Public Property ImageIndex As Integer = -1
        Public Property LargeImageIndex As Integer = -1
        Public Property DisabledImageIndex As Integer = -1
        Public Property AllowGlyphSkinning As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>A command of a bar, menu or ribbon. Each place that shows it holds a BarItemLink.</summary>
    <DefaultEvent("ItemClick")>
    Public Class BarItem
        Inherits Component

        Private _caption As String = String.Empty
        Private _enabled As Boolean = True
        Private _visibility As BarItemVisibility = BarItemVisibility.Always
        Private ReadOnly _shown As New List(Of ToolStripItem)

        Public Event ItemClick As ItemClickEventHandler

        Public Property Name As String = String.Empty
        Public Property Id As Integer
        Public Property Description As String
        Public Property Tag As Object
        Public Property SuperTip As SuperToolTip
        Public Property Alignment As BarItemLinkAlignment
        Public Property AllowRightClickInMenu As Boolean = True
        Public ReadOnly Property ImageOptions As New BarItemImageOptions

        ''' <summary>The ribbon whose Items hold this item; its manager is the sender of ItemClick.</summary>
        Friend Property OwnerRibbon As Global.DevExpress.XtraBars.Ribbon.RibbonControl

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, String.Empty)
                UpdateShown()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                UpdateShown()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                UpdateShown()
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return ImageOptions.ImageIndex
            End Get
            Set(value As Integer)
                ImageOptions.ImageIndex = value
            End Set
        End Property

        Public Property LargeImageIndex As Integer
            Get
                Return ImageOptions.LargeImageIndex
            End Get
            Set(value As Integer)
                ImageOptions.LargeImageIndex = value
            End Set
        End Property

        Public Sub PerformClick()
            PerformClick(Nothing)
        End Sub

        ''' <summary>Raises ItemClick; the sender is the ribbon's manager (its PressedLink set) or else the item.</summary>
        Friend Sub PerformClick(link As BarItemLink)
            If Not Enabled Then Return
            ' With no owning ribbon, the item itself becomes the sender here, whereas DevExpress
            ' passes the bar manager as the sender of ItemClick.
            Dim sender As Object = Me
            If OwnerRibbon IsNot Nothing Then
                OwnerRibbon.Manager.PressedLink = If(link, New BarItemLink(Me))
                sender = OwnerRibbon.Manager
            End If
            RaiseEvent ItemClick(sender, New ItemClickEventArgs(Me, link))
        End Sub

        Friend Overridable Function CreateLink() As BarItemLink
            Return New BarItemLink(Me)
        End Function

        ''' <summary>The tool strip item that shows a link: an entry in a drop-down or a button on a bar.</summary>
        Friend Overridable Function CreateToolStripItem(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim shown As ToolStripItem = If(inMenu, CType(New ToolStripMenuItem(), ToolStripItem), New ToolStripButton())
            AddHandler shown.Click, Sub() PerformClick(link)
            Return Track(shown, link)
        End Function

        Friend Function Track(shown As ToolStripItem, link As BarItemLink) As ToolStripItem
            shown.Tag = link
            _shown.Add(shown)
            UpdateItem(shown)
            Return shown
        End Function

        Protected Sub UpdateShown()
            _shown.RemoveAll(Function(s) s.IsDisposed)
            For Each shown In _shown
                UpdateItem(shown)
            Next
        End Sub

        Protected Overridable Sub UpdateItem(shown As ToolStripItem)
            Dim link = TryCast(shown.Tag, BarItemLink)
            shown.Text = If(link IsNot Nothing, link.Caption, Caption)
            shown.Enabled = Enabled
            ' Only Never hides the item here, so OnlyInCustomizing also shows it, although in
            ' DevExpress that value hides the link outside customization mode.
            shown.Visible = Visibility <> BarItemVisibility.Never
            shown.ToolTipText = If(SuperTip IsNot Nothing, SuperTip.GetText(), Description)
            shown.Image = GetImage()
        End Sub

        Private Function GetImage() As Image
            If ImageOptions.Image IsNot Nothing Then Return ImageOptions.Image
            If ImageOptions.LargeImage IsNot Nothing Then Return ImageOptions.LargeImage
            If OwnerRibbon Is Nothing Then Return Nothing
            Return If(ImageCollection.GetImage(OwnerRibbon.Images, ImageIndex), ImageCollection.GetImage(OwnerRibbon.LargeImages, LargeImageIndex))
        End Function

        ''' <summary>Puts the links in a tool strip, disposing what was there; a link that begins a group gets a separator.</summary>
        Friend Shared Sub FillItems(items As ToolStripItemCollection, links As BarItemLinkCollection, inMenu As Boolean)
            For Each old In items.Cast(Of ToolStripItem).ToList()
                old.Dispose()
            Next
            AddLinks(items, links, inMenu)
        End Sub

        Friend Shared Sub AddLinks(items As ToolStripItemCollection, links As BarItemLinkCollection, inMenu As Boolean)
            For Each link In links
                If link.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator())
                items.Add(link.Item.CreateToolStripItem(link, inMenu))
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        ''' <summary>
        ''' ButtonStyle is only stored: a Check button does not toggle a pressed state when clicked
        ''' here, unlike DevExpress, where a click flips its Down property.
        ''' </summary>
        Public Property ButtonStyle As BarButtonStyle
        Public Property RibbonStyle As Global.DevExpress.XtraBars.Ribbon.RibbonItemStyles

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarButtonItemLink(Me)
        End Function
    End Class

    ''' <summary>An item that opens a drop-down of its own links.</summary>
    Public Class BarSubItem
        Inherits BarItem

        Private ReadOnly _itemLinks As New BarItemLinkCollection
        Private _persistPending As Boolean

        Public Sub New()
            AddHandler LinksPersistInfo.Changed, Sub() _persistPending = True
        End Sub

        Public ReadOnly Property LinksPersistInfo As New LinksInfo
        Public Property MenuDrawMode As MenuDrawMode

        ''' <summary>The links; entries of LinksPersistInfo whose item has no link yet are added first.</summary>
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                If _persistPending Then
                    _persistPending = False
                    LinksPersistInfo.ApplyTo(_itemLinks)
                End If
                Return _itemLinks
            End Get
        End Property

        Public Sub AddItems(items As BarItem())
            For Each entry In items
                ItemLinks.Add(entry)
            Next
        End Sub

        Friend Overrides Function CreateLink() As BarItemLink
            Return New BarSubItemLink(Me)
        End Function

        Friend Overrides Function CreateToolStripItem(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim shown As ToolStripDropDownItem = If(inMenu, CType(New ToolStripMenuItem(), ToolStripDropDownItem), New ToolStripDropDownButton())
            FillItems(shown.DropDownItems, ItemLinks, True)
            AddHandler shown.DropDownOpening, Sub() FillItems(shown.DropDownItems, ItemLinks, True)
            Return Track(shown, link)
        End Function
    End Class

    ''' <summary>A caption on a bar, such as a status bar pane.</summary>
    Public Class BarStaticItem
        Inherits BarItem

        Friend Overrides Function CreateToolStripItem(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Dim shown As New ToolStripStatusLabel()
            AddHandler shown.Click, Sub() PerformClick(link)
            Return Track(shown, link)
        End Function
    End Class

    ''' <summary>An editor on a bar; it shows as its caption.</summary>
    Public Class BarEditItem
        Inherits BarItem

        Public Property EditWidth As Integer

        Friend Overrides Function CreateToolStripItem(link As BarItemLink, inMenu As Boolean) As ToolStripItem
            Return Track(New ToolStripLabel(), link)
        End Function
    End Class

    Public Class BarItemLink
        Private _caption As String

        Friend Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BarItem
        Friend Property BeginGroup As Boolean

        Public Property Caption As String
            Get
                Return If(_caption, Item.Caption)
            End Get
            Set(value As String)
                _caption = value
            End Set
        End Property
    End Class

    Public Class BarButtonItemLink
        Inherits BarItemLink
        Friend Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    Public Class BarSubItemLink
        Inherits BarItemLink
        Friend Sub New(item As BarItem)
            MyBase.New(item)
        End Sub
    End Class

    ''' <summary>The links of a bar, menu or group; Changed tells the owner to show them again.</summary>
    Public Class BarItemLinkCollection
        Inherits Collection(Of BarItemLink)

        Friend Event Changed As EventHandler

        Public Overloads Function Add(item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function

        Public Overloads Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim link = item.CreateLink()
            link.BeginGroup = beginGroup
            Add(link)
            Return link
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As BarItemLink)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As BarItemLink)
            MyBase.SetItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>How a designer lists the links of a menu: the item, where a group begins and a caption of its own.</summary>
    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub

        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, caption As String)
            Me.New(item)
            If (userDefines And BarLinkUserDefines.Caption) <> 0 Then Me.Caption = caption
        End Sub

        ''' <summary>
        ''' paintStyle is dropped here, while DevExpress applies it to the link when userDefines
        ''' includes PaintStyle.
        ''' </summary>
        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, paintStyle As BarItemPaintStyle)
            Me.New(item)
        End Sub

        ''' <summary>
        ''' Only caption (under the Caption flag) and beginGroup are kept; width, image, paint style
        ''' and key tips are ignored here, whereas DevExpress applies them to the link according to
        ''' the userDefines flags.
        ''' </summary>
        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean, option1 As Boolean, option2 As Boolean, width As Integer, image As Image, paintStyle As BarItemPaintStyle, keyTip As String, dropDownKeyTip As String)
            Me.New(userDefines, item, caption)
            Me.BeginGroup = beginGroup
        End Sub

        Friend ReadOnly Property Item As BarItem
        Friend ReadOnly Property BeginGroup As Boolean
        Friend ReadOnly Property Caption As String
    End Class

    Public Class LinksInfo
        Inherits Collection(Of LinkPersistInfo)

        Friend Event Changed As EventHandler

        Public Sub AddRange(infos As LinkPersistInfo())
            For Each info In infos
                Add(info)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As LinkPersistInfo)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Adds a link for each entry whose item is not linked yet.</summary>
        Friend Sub ApplyTo(links As BarItemLinkCollection)
            For Each info In Me
                ' An item that is already linked is skipped, so a menu filled this way never lists
                ' the same item twice, whereas DevExpress allows several links of one item.
                If links.Any(Function(l) l.Item Is info.Item) Then Continue For
                Dim link = links.Add(info.Item, info.BeginGroup)
                If info.Caption IsNot Nothing Then link.Caption = info.Caption
            Next
        End Sub
    End Class

    ''' <summary>A context menu of links.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Name As String = String.Empty
        Public Property Ribbon As Global.DevExpress.XtraBars.Ribbon.RibbonControl
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Sub AddItems(items As BarItem())
            For Each entry In items
                ItemLinks.Add(entry)
            Next
        End Sub

        Public Sub ClearLinks()
            ItemLinks.Clear()
        End Sub

        Friend Sub ShowPopup(screenPoint As Point)
            Dim menu As New ContextMenuStrip()
            BarItem.FillItems(menu.Items, ItemLinks, True)
            AddHandler menu.Closed, Sub() menu.BeginInvoke(New MethodInvoker(AddressOf menu.Dispose))
            menu.Show(screenPoint)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraBars.Ribbon and .Alerter: the ribbon shows its application menu as a menu strip and
' each page as a tab holding a tool strip of its groups' links; an alert shows as a small window.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Ribbon

    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Public Class RibbonPageChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(page As RibbonPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As RibbonPage
    End Class

    Public Delegate Sub RibbonPageChangingEventHandler(sender As Object, e As RibbonPageChangingEventArgs)

    Public Class RibbonMergeEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RibbonMergeEventHandler(sender As Object, e As RibbonMergeEventArgs)

    ''' <summary>The bar manager of a ribbon: the sender of its items' ItemClick, with the link pressed.</summary>
    Public Class RibbonBarManager
        Public Property PressedLink As BarItemLink
        ''' <summary>
        ''' Stored only: Alt and F10 are never handled in this stub's own code, while in DevExpress
        ''' these settings decide whether those keys let the keyboard reach the ribbon.
        ''' </summary>
        Public Property UseAltKeyForMenu As Boolean = True
        Public Property UseF10KeyForMenu As Boolean = True
    End Class

    ''' <summary>The application button's menu.</summary>
    Public Class ApplicationMenu
        Inherits PopupMenu

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>The items of a ribbon: adding one makes the ribbon's manager the sender of its clicks.</summary>
    Public Class RibbonBarItems
        Inherits Collection(Of BarItem)

        Private ReadOnly _ribbon As RibbonControl

        Friend Sub New(ribbon As RibbonControl)
            _ribbon = ribbon
        End Sub

        Public Sub AddRange(items As BarItem())
            For Each entry In items
                Add(entry)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BarItem)
            MyBase.InsertItem(index, item)
            item.OwnerRibbon = _ribbon
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).OwnerRibbon = Nothing
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each entry In Me
                entry.OwnerRibbon = Nothing
            Next
            MyBase.ClearItems()
        End Sub
    End Class


    Public Class RibbonPage
        Inherits Component

        Private _text As String = String.Empty

        Public Sub New()
            AddHandler Groups.Changed, Sub() RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub New(text As String)
            Me.New()
            _text = text
        End Sub

        Friend Event Changed As EventHandler

        Private _visible As Boolean = True

        Public Property Name As String = String.Empty
        Public ReadOnly Property Groups As New NotifyingCollection(Of RibbonPageGroup)

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class RibbonPageGroup
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Private _visible As Boolean = True

        Friend Event Changed As EventHandler

        Public Property Name As String = String.Empty
        Public Property Text As String = String.Empty
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class RibbonQuickAccessToolbar
        ''' <summary>
        ''' Stored only: this stub draws no quick access toolbar, so the setting changes nothing,
        ''' while DevExpress shows that toolbar with a customize button when this is true.
        ''' </summary>
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    ''' <summary>The status bar of a ribbon form: a status strip showing its links.</summary>
    Public Class RibbonStatusBar
        Inherits StatusStrip

        Private _ribbon As RibbonControl

        Public Sub New()
            AddHandler ItemLinks.Changed, Sub() BarItem.FillItems(Items, ItemLinks, False)
        End Sub

        Public ReadOnly Property ItemLinks As New BarItemLinkCollection

        Public Property Ribbon As RibbonControl
            Get
                Return _ribbon
            End Get
            Set(value As RibbonControl)
                _ribbon = value
                If value IsNot Nothing Then value.StatusBar = Me
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The ribbon: a menu strip with the application button, and a tab per page whose tool strip shows
    ''' the links of the page's groups. It shows again whenever its pages, groups or links change.
    ''' </summary>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private Const PagesHeight As Integer = 96
        Private ReadOnly _menu As New MenuStrip() With {.Dock = DockStyle.Top}
        Private ReadOnly _tabs As New TabControl() With {.Dock = DockStyle.Fill}
        Private ReadOnly _watchedPages As New HashSet(Of RibbonPage)
        Private ReadOnly _watchedGroups As New HashSet(Of RibbonPageGroup)
        Private _initializing As Boolean
        Private _rebuilding As Boolean
        Private _selectedPage As RibbonPage
        Private _applicationMenu As Object

        Public Event SelectedPageChanging As RibbonPageChangingEventHandler
        ' No ribbon is merged into another here, so BeforeUnMerge is never raised.
        Public Event BeforeUnMerge As RibbonMergeEventHandler

        Public Sub New()
            Items = New RibbonBarItems(Me)
            Controls.Add(_tabs)
            Controls.Add(_menu)
            Dock = DockStyle.Top
            AddHandler Pages.Changed, AddressOf OnContentChanged
            AddHandler _tabs.Selecting, AddressOf Tabs_Selecting
            AddHandler _tabs.Selected, AddressOf Tabs_Selected
            Rebuild()
        End Sub

        Public ReadOnly Property Items As RibbonBarItems
        Public ReadOnly Property Pages As New NotifyingCollection(Of RibbonPage)
        Public ReadOnly Property Manager As New RibbonBarManager
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public ReadOnly Property SearchEditItem As New BarEditItem
        Public ReadOnly Property ApplicationButtonImageOptions As New BarItemImageOptions
        Public Property StatusBar As RibbonStatusBar
        Public Property MaxItemId As Integer
        Public Property AutoHideEmptyItems As Boolean
        Public Property Images As Object
        Public Property LargeImages As Object

        Public Property ApplicationButtonDropDownControl As Object
            Get
                Return _applicationMenu
            End Get
            Set(value As Object)
                _applicationMenu = value
                Rebuild()
            End Set
        End Property

        Public Property SelectedPage As RibbonPage
            Get
                Return _selectedPage
            End Get
            Set(value As RibbonPage)
                For Each shownTab As TabPage In _tabs.TabPages
                    If shownTab.Tag Is value Then _tabs.SelectedTab = shownTab
                Next
            End Set
        End Property

        ''' <summary>Shows the popup menu when the control is clicked with the right button.</summary>
        Public Sub SetPopupContextMenu(control As Control, menu As PopupMenu)
            AddHandler control.MouseUp, Sub(sender, e)
                                            If e.Button = MouseButtons.Right Then menu.ShowPopup(Control.MousePosition)
                                        End Sub
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Rebuild()
        End Sub

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, DesiredHeight(), specified)
        End Sub

        Private Function DesiredHeight() As Integer
            Return If(_menu.Visible OrElse _applicationMenu IsNot Nothing, _menu.PreferredSize.Height, 0) + If(_tabs.TabPages.Count > 0, PagesHeight, 0)
        End Function

        Private Sub OnContentChanged(sender As Object, e As EventArgs)
            Rebuild()
        End Sub

        Private Sub Tabs_Selecting(sender As Object, e As TabControlCancelEventArgs)
            If _rebuilding OrElse e.TabPage Is Nothing Then Return
            Dim args As New RibbonPageChangingEventArgs(CType(e.TabPage.Tag, RibbonPage))
            RaiseEvent SelectedPageChanging(Me, args)
            e.Cancel = args.Cancel
        End Sub

        Private Sub Tabs_Selected(sender As Object, e As TabControlEventArgs)
            If _rebuilding Then Return
            _selectedPage = If(e.TabPage Is Nothing, Nothing, CType(e.TabPage.Tag, RibbonPage))
        End Sub

        ''' <summary>Shows the application menu and the pages again.</summary>
        Private Sub Rebuild()
            If _initializing Then Return
            _rebuilding = True
            Try
                For Each old In _menu.Items.Cast(Of ToolStripItem).ToList()
                    old.Dispose()
                Next
                Dim appMenu = TryCast(_applicationMenu, PopupMenu)
                If appMenu IsNot Nothing Then
                    Dim button As New ToolStripMenuItem("Menu", ApplicationButtonImageOptions.Image)
                    BarItem.FillItems(button.DropDownItems, appMenu.ItemLinks, True)
                    AddHandler button.DropDownOpening, Sub() BarItem.FillItems(button.DropDownItems, appMenu.ItemLinks, True)
                    _menu.Items.Add(button)
                End If
                _menu.Visible = appMenu IsNot Nothing

                For Each shownTab In _tabs.TabPages.Cast(Of TabPage).ToList()
                    shownTab.Dispose()
                Next
                For Each page In Pages
                    If _watchedPages.Add(page) Then AddHandler page.Changed, AddressOf OnContentChanged
                    If Not page.Visible Then Continue For
                    Dim strip As New ToolStrip() With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}
                    For Each group In page.Groups
                        If _watchedGroups.Add(group) Then
                            AddHandler group.ItemLinks.Changed, AddressOf OnContentChanged
                            AddHandler group.Changed, AddressOf OnContentChanged
                        End If
                        If Not group.Visible Then Continue For
                        If strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                        strip.Items.Add(New ToolStripLabel(group.Text) With {.ForeColor = SystemColors.GrayText})
                        BarItem.AddLinks(strip.Items, group.ItemLinks, False)
                    Next
                    Dim pageTab As New TabPage(page.Text) With {.Tag = page}
                    pageTab.Controls.Add(strip)
                    _tabs.TabPages.Add(pageTab)
                Next
                If _selectedPage Is Nothing OrElse Not Pages.Contains(_selectedPage) OrElse Not _selectedPage.Visible Then _selectedPage = Pages.FirstOrDefault(Function(p) p.Visible)
                For Each shownTab As TabPage In _tabs.TabPages
                    If shownTab.Tag Is _selectedPage Then _tabs.SelectedTab = shownTab
                Next
            Finally
                _rebuilding = False
            End Try
            Height = DesiredHeight()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Alerter

    Public Class AlertInfo
        Public Sub New(caption As String, text As String)
            Me.Caption = caption
            Me.Text = text
        End Sub

        Public Property Caption As String
        Public Property Text As String
        Public Property Tag As Object
    End Class

    Public Class AlertClickEventArgs
        Inherits EventArgs
        Public Sub New(info As AlertInfo, alertForm As AlertForm)
            Me.Info = info
            Me.AlertForm = alertForm
        End Sub
        Public ReadOnly Property Info As AlertInfo
        Public ReadOnly Property AlertForm As AlertForm
    End Class

    Public Delegate Sub AlertClickEventHandler(sender As Object, e As AlertClickEventArgs)

    Public Class AlertFormLoadEventArgs
        Inherits EventArgs
        Public Sub New(alertForm As AlertForm)
            Me.AlertForm = alertForm
        End Sub
        Public ReadOnly Property AlertForm As AlertForm
        Public ReadOnly Property Buttons As AlertFormButtons
            Get
                Return AlertForm.Buttons
            End Get
        End Property
    End Class

    Public Delegate Sub AlertFormLoadEventHandler(sender As Object, e As AlertFormLoadEventArgs)

    ''' <summary>A button of an alert window; a pin button that is down keeps the window open.</summary>
    Public Class AlertButton
        Friend Event DownChanged As EventHandler

        Friend ReadOnly Property Down As Boolean

        Public Sub SetDown(down As Boolean)
            _Down = down
            RaiseEvent DownChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class AlertFormButtons
        Public ReadOnly Property PinButton As New AlertButton
    End Class

    ''' <summary>The small window of an alert: caption and text, at the bottom right of the screen.</summary>
    Public Class AlertForm
        Inherits Form

        Private ReadOnly _timer As New Timer()

        Friend Sub New(control As AlertControl, info As AlertInfo)
            Me.Info = info
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ShowInTaskbar = False
            TopMost = True
            StartPosition = FormStartPosition.Manual
            Text = info.Caption
            Dim message As New Label() With {.Text = info.Text, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
            Controls.Add(message)
            Dim width = 320
            Dim height = 110
            If control.AutoHeight Then height = Math.Max(height, TextRenderer.MeasureText(info.Text, message.Font, New Size(width - 16, 0), TextFormatFlags.WordBreak).Height + 60)
            Size = New Size(width, height)
            Dim area = Screen.PrimaryScreen.WorkingArea
            Location = New Point(area.Right - width - 8, area.Bottom - height - 8)
            AddHandler message.Click, Sub() control.OnAlertClick(Me)
            AddHandler Click, Sub() control.OnAlertClick(Me)
            _timer.Interval = Math.Max(1, control.AutoFormDelay)
            AddHandler _timer.Tick, Sub() Close()
            ' The pin button is never drawn on the window, so only a caller's SetDown can keep the
            ' alert open here, whereas in DevExpress the user can click the pin on the alert.
            AddHandler Buttons.PinButton.DownChanged, Sub() _timer.Enabled = Not Buttons.PinButton.Down
            _timer.Start()
        End Sub

        Public ReadOnly Property Info As AlertInfo
        Public ReadOnly Property Buttons As New AlertFormButtons

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class AlertControl
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Event AlertClick As AlertClickEventHandler
        Public Event FormLoad As AlertFormLoadEventHandler

        ''' <summary>
        ''' Fixed at 7000 ms for every alert in this stub, whereas DevExpress's AutoFormDelay is a
        ''' property a caller can set, with 7000 ms as its default.
        ''' </summary>
        Friend Const AutoFormDelay As Integer = 7000
        Public Property AutoHeight As Boolean
        ''' <summary>
        ''' Buttons added here are never shown on an alert window and no click on them is reported,
        ''' unlike DevExpress, which draws each custom button on the alert.
        ''' </summary>
        Public ReadOnly Property Buttons As New Collection(Of AlertButton)

        Public Sub Show(owner As Form, caption As String, text As String)
            Show(owner, New AlertInfo(caption, text))
        End Sub

        Public Sub Show(owner As Form, info As AlertInfo)
            Dim form As New AlertForm(Me, info)
            RaiseEvent FormLoad(Me, New AlertFormLoadEventArgs(form))
            form.Show(owner)
        End Sub

        Friend Sub OnAlertClick(form As AlertForm)
            RaiseEvent AlertClick(Me, New AlertClickEventArgs(form.Info, form))
        End Sub
    End Class

End Namespace

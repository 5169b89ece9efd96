' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraEditors and its Controls and Repository namespaces: each editor is a thin subclass of
' a System.Windows.Forms control; its Properties (a repository item) put their settings on it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum

    Public Enum LineLocation
        [Default]
        Left
        Right
        Top
        Bottom
        Center
    End Enum

    ''' <summary>A form; its Appearance sets its font and colours, and its image is the background.</summary>
    Public Class XtraForm
        Inherits Form

        Public Sub New()
            IconOptions = New FormIconOptions(Me)
            AddHandler Appearance.Changed, Sub()
                                               Appearance.ApplyTo(Me)
                                               If Appearance.Image IsNot Nothing Then BackgroundImage = Appearance.Image
                                           End Sub
        End Sub

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property IconOptions As FormIconOptions

        Public Property BackgroundImageStore As Image
            Get
                Return BackgroundImage
            End Get
            Set(value As Image)
                BackgroundImage = value
            End Set
        End Property

        Public Property BackgroundImageLayoutStore As ImageLayout
            Get
                Return BackgroundImageLayout
            End Get
            Set(value As ImageLayout)
                BackgroundImageLayout = value
            End Set
        End Property
    End Class

    ''' <summary>The icon of an XtraForm and whether it shows.</summary>
    Public Class FormIconOptions
        Private ReadOnly _form As Form

        Friend Sub New(form As Form)
            _form = form
        End Sub

        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then _form.Icon = value
            End Set
        End Property

        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
        Implements ISupportInitialize

        Public ReadOnly Property LookAndFeel As New UserLookAndFeel

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraScrollableControl
        Inherits Panel
        Public Sub New()
            AutoScroll = True
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _borderStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A label; with AllowHtmlString its tags are not shown and a click on it opens its first href.</summary>
    Public Class LabelControl
        Inherits Label

        Private Shared ReadOnly HrefPattern As New Regex("<href\s*=\s*""?([^"">]*)""?\s*>", RegexOptions.IgnoreCase)
        Private _text As String = String.Empty
        Private _autoSizeMode As LabelAutoSizeMode = LabelAutoSizeMode.Default

        Public Event HyperlinkClick As EventHandler(Of HyperlinkClickEventArgs)

        Public Sub New()
            AutoSize = True
            AddHandler Appearance.Changed, AddressOf ApplyAppearance
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property AllowHtmlString As Boolean
        ''' <summary>
        ''' Stored only: no line is drawn beside the text here, unlike DevExpress, where LineVisible
        ''' draws a line at LineLocation in LineStyle.
        ''' </summary>
        Public Property LineLocation As LineLocation
        Public Property LineVisible As Boolean
        Public Property LineStyle As Drawing2D.DashStyle

        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(value As LabelAutoSizeMode)
                _autoSizeMode = value
                AutoSize = value <> LabelAutoSizeMode.None AndAlso value <> LabelAutoSizeMode.Vertical
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, String.Empty)
                ' With AllowHtmlString on, this stub removes the tags and shows the plain text, so
                ' "<b>Save</b>" shows as "Save" in the normal font, while DevExpress draws such
                ' tags as bold, italic or coloured text.
                MyBase.Text = If(AllowHtmlString, Regex.Replace(_text, "<[^>]*>", String.Empty), _text)
            End Set
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            Appearance.ApplyTo(Me)
            Select Case Appearance.TextOptions.HAlignment
                Case HorzAlignment.Center : TextAlign = ContentAlignment.TopCenter
                Case HorzAlignment.Far : TextAlign = ContentAlignment.TopRight
            End Select
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim match = HrefPattern.Match(_text)
            ' Here a click anywhere on the label raises HyperlinkClick for the first href in the
            ' text, while DevExpress raises it only when the link's own text is clicked.
            If AllowHtmlString AndAlso match.Success Then RaiseEvent HyperlinkClick(Me, New HyperlinkClickEventArgs(match.Groups(1).Value, MyBase.Text))
        End Sub
    End Class

    Public Class SimpleButtonImageOptions
        Private ReadOnly _owner As SimpleButton
        Friend Sub New(owner As SimpleButton)
            _owner = owner
        End Sub
        Public Property Image As Image
            Get
                Return _owner.Image
            End Get
            Set(value As Image)
                _owner.Image = value
            End Set
        End Property
    End Class

    Public Class SimpleButton
        Inherits Button

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
            AddHandler Appearance.Changed, Sub()
                                               Appearance.ApplyTo(Me)
                                               If Appearance.Image IsNot Nothing Then Image = Appearance.Image
                                           End Sub
        End Sub

        Public Shadows ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        Public Property StyleController As Object

        Public Property SuperTip As SuperToolTip
            Get
                Return SuperTipProvider.GetSuperTip(Me)
            End Get
            Set(value As SuperToolTip)
                SuperTipProvider.SetSuperTip(Me, value)
            End Set
        End Property

        Public Property AllowFocus As Boolean
            Get
                Return GetStyle(ControlStyles.Selectable)
            End Get
            Set(value As Boolean)
                SetStyle(ControlStyles.Selectable, value)
            End Set
        End Property
    End Class

    ''' <summary>A text box; EditValue is its text and Properties set its length, password and case.</summary>
    Public Class TextEdit
        Inherits TextBox

        Public Sub New()
            Properties = New RepositoryItemTextEdit(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Property SuperTip As SuperToolTip
            Get
                Return SuperTipProvider.GetSuperTip(Me)
            End Get
            Set(value As SuperToolTip)
                SuperTipProvider.SetSuperTip(Me, value)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                ' Reading EditValue back always gives the Text string, so setting 5 reads back as
                ' "5", whereas DevExpress's TextEdit keeps the value that was set, with its type,
                ' as EditValue.
                Text = If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
            End Set
        End Property
    End Class

    ''' <summary>A text editor holding a link.</summary>
    Public Class HyperLinkEdit
        Inherits TextEdit
    End Class

    ''' <summary>A check box; Properties.Caption is its text.</summary>
    Public Class CheckEdit
        Inherits CheckBox

        Public Sub New()
            Properties = New RepositoryItemCheckEdit(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemCheckEdit
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Property SuperTip As SuperToolTip
            Get
                Return SuperTipProvider.GetSuperTip(Me)
            End Get
            Set(value As SuperToolTip)
                SuperTipProvider.SetSuperTip(Me, value)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value)
            End Set
        End Property
    End Class

    ''' <summary>A panel of radio buttons, one per item of Properties.Items.</summary>
    Public Class RadioGroup
        Inherits Panel

        Private _selectedIndex As Integer = -1
        Private _updating As Boolean

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Properties = New RepositoryItemRadioGroup()
            AddHandler Properties.Items.Changed, Sub() ShowItems()
        End Sub

        Public ReadOnly Property Properties As RepositoryItemRadioGroup
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                If value = _selectedIndex Then Return
                _selectedIndex = value
                _updating = True
                For Each button In Controls.OfType(Of RadioButton)()
                    button.Checked = CInt(button.Tag) = value
                Next
                _updating = False
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                If _selectedIndex < 0 OrElse _selectedIndex >= Properties.Items.Count Then Return Nothing
                Return Properties.Items(_selectedIndex).Value
            End Get
            Set(value As Object)
                SelectedIndex = Properties.Items.ToList().FindIndex(Function(i) Object.Equals(i.Value, value))
            End Set
        End Property

        Private Sub ShowItems()
            Controls.Clear()
            Dim top = 4
            For index = 0 To Properties.Items.Count - 1
                Dim item = Properties.Items(index)
                Dim button As New RadioButton() With {.Text = item.Description, .Tag = index, .AutoSize = True, .Location = New Point(6, top), .Checked = index = _selectedIndex, .Enabled = item.Enabled}
                AddHandler item.EnabledChanged, Sub() button.Enabled = item.Enabled
                AddHandler button.CheckedChanged, Sub(sender, e)
                                                      If Not _updating AndAlso CType(sender, RadioButton).Checked Then SelectedIndex = CInt(CType(sender, RadioButton).Tag)
                                                  End Sub
                Controls.Add(button)
                top += button.PreferredSize.Height + 4
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.DXErrorProvider
    Public Class DXErrorProvider
        Inherits ErrorProvider
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
    End Enum

    Public Enum ButtonPredefines
        Combo
        Close
        Ellipsis
    End Enum

    Public Enum CheckStyles
        Standard
        Radio
        Style16
    End Enum

    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        Squeeze
    End Enum

    Public Enum ProgressViewStyle
        Solid
        Broken
    End Enum

    Public Class EditorButton
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public ReadOnly Property Kind As ButtonPredefines
    End Class

    ''' <summary>A value of an image combo box with the description and image that show for it.</summary>
    Public Class ImageComboBoxItem
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
        Public Property Description As String
        Public Property Value As Object
        Public Property ImageIndex As Integer
    End Class

    Public Class RadioGroupItem
        Private _enabled As Boolean = True

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Sub New(value As Object, description As String, enabled As Boolean)
            Me.New(value, description)
            _enabled = enabled
        End Sub

        Friend Event EnabledChanged As EventHandler

        Public Property Value As Object
        Public Property Description As String

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RaiseEvent EnabledChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class


End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>The settings of an editor; for a grid column, how its cells show.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = String.Empty
        Public Property AutoHeight As Boolean = True
        Public Property AllowFocused As Boolean = True
        Public Overridable Property [ReadOnly] As Boolean
        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The text that a cell holding value shows.</summary>
        Friend Overridable Function GetDisplayText(value As Object) As String
            Return If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
        End Function
    End Class

    ''' <summary>The settings of a TextEdit, put on its text box as they are set.</summary>
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private ReadOnly _owner As TextBox

        Public Sub New()
            Me.New(New TextBox())
        End Sub

        Friend Sub New(owner As TextBox)
            _owner = owner
        End Sub

        Public Overrides Property [ReadOnly] As Boolean
            Get
                Return _owner.ReadOnly
            End Get
            Set(value As Boolean)
                _owner.ReadOnly = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return _owner.MaxLength
            End Get
            Set(value As Integer)
                ' Zero or less is turned into 32767, so reading MaxLength after setting 0 gives
                ' 32767 and input stops at that length, whereas in DevExpress 0 is kept as set and
                ' means no limit.
                _owner.MaxLength = If(value <= 0, 32767, value)
            End Set
        End Property

        Public Property PasswordChar As Char
            Get
                Return _owner.PasswordChar
            End Get
            Set(value As Char)
                _owner.PasswordChar = value
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return _owner.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                _owner.CharacterCasing = value
            End Set
        End Property
    End Class

    ''' <summary>The settings of a CheckEdit; Caption is the text of its check box.</summary>
    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private ReadOnly _owner As CheckBox

        Public Sub New()
            Me.New(New CheckBox())
        End Sub

        Friend Sub New(owner As CheckBox)
            _owner = owner
        End Sub

        Public Property CheckStyle As CheckStyles
        Public Property GlyphAlignment As HorzAlignment
        Public ReadOnly Property ImageOptions As New CheckEditImageOptions

        Public Property Caption As String
            Get
                Return _owner.Text
            End Get
            Set(value As String)
                _owner.Text = value
            End Set
        End Property
    End Class

    Public Class CheckEditImageOptions
        Public Property ImageChecked As Image
        Public Property ImageUnchecked As Image
        Public Property ImageGrayed As Image
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Public ReadOnly Property Items As New NotifyingCollection(Of RadioGroupItem)
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItem
        Public Property WordWrap As Boolean = True
        Public Property AllowHtmlDraw As DefaultBoolean
    End Class

    Public Class RepositoryItemHyperLinkEdit
        Inherits RepositoryItem

        Public Event Click As EventHandler

        ''' <summary>Raises Click for the editor of a clicked cell; False when nothing handles it.</summary>
        Friend Function RaiseClick(editor As HyperLinkEdit) As Boolean
            If ClickEvent Is Nothing Then Return False
            RaiseEvent Click(editor, EventArgs.Empty)
            Return True
        End Function
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Public Property SizeMode As PictureSizeMode
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property ProgressViewStyle As ProgressViewStyle
        Public Property ShowTitle As Boolean
    End Class

    ''' <summary>An image combo box: a cell shows the description (and image) of the item whose value it holds.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem

        Public ReadOnly Property Items As New NotifyingCollection(Of ImageComboBoxItem)
        Public ReadOnly Property Buttons As New NotifyingCollection(Of EditorButton)
        Public Property SmallImages As Object
        Public Property LargeImages As Object
        Public Property GlyphAlignment As HorzAlignment

        Friend Function FindItem(value As Object) As ImageComboBoxItem
            Return Items.FirstOrDefault(Function(i) Object.Equals(i.Value, value) OrElse (i.Value IsNot Nothing AndAlso value IsNot Nothing AndAlso i.Value.ToString() = value.ToString()))
        End Function

        Friend Overrides Function GetDisplayText(value As Object) As String
            Dim item = FindItem(value)
            Return If(item Is Nothing, MyBase.GetDisplayText(value), item.Description)
        End Function

        Friend Function GetImage(value As Object) As Image
            Dim item = FindItem(value)
            If item Is Nothing Then Return Nothing
            Return If(ImageCollection.GetImage(SmallImages, item.ImageIndex), ImageCollection.GetImage(LargeImages, item.ImageIndex))
        End Function
    End Class

    ''' <summary>The repository of a grid; Add(name) makes an item of the editor named.</summary>
    Public Class RepositoryItemCollection
        Inherits Collection(Of RepositoryItem)

        Public Sub AddRange(items As RepositoryItem())
            For Each entry In items
                Add(entry)
            Next
        End Sub

        Public Overloads Function Add(editorName As String) As RepositoryItem
            Dim item As RepositoryItem
            ' Only MemoEdit and HyperLinkEdit get their own item here, and any other name, such as
            ' "CheckEdit", gives a RepositoryItemTextEdit, while DevExpress creates the repository
            ' item of the editor that is named.
            Select Case editorName
                Case "MemoEdit" : item = New RepositoryItemMemoEdit()
                Case "HyperLinkEdit" : item = New RepositoryItemHyperLinkEdit()
                Case Else : item = New RepositoryItemTextEdit()
            End Select
            Add(item)
            Return item
        End Function
    End Class

End Namespace

' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.Utils, DevExpress.LookAndFeel and DevExpress.Data: tooltips, image collections,
' appearances, skins (which change nothing visible) and the enumerations the grids use.
Imports System.ComponentModel

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum GroupElementLocation
        [Default]
        BeforeText
        AfterText
    End Enum

    ''' <summary>One line of a SuperToolTip.</summary>
    Public MustInherit Class BaseToolTipItem
        Friend MustOverride Function GetText() As String
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
        Public Property Text As String = String.Empty
        Public Property LeftIndent As Integer
        Friend Overrides Function GetText() As String
            Return Text
        End Function
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    Public Class ToolTipSeparatorItem
        Inherits BaseToolTipItem
        Friend Overrides Function GetText() As String
            Return String.Empty
        End Function
    End Class

    ''' <summary>A tooltip of several items; the bars show it as the tooltip text of their items.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of BaseToolTipItem)

        Public Sub Setup(args As SuperToolTipSetupArgs)
            Items.Clear()
            If Not String.IsNullOrEmpty(args.Title.Text) Then Items.Add(New ToolTipTitleItem With {.Text = args.Title.Text})
            If Not String.IsNullOrEmpty(args.Contents.Text) Then Items.Add(New ToolTipItem With {.Text = args.Contents.Text})
            If args.ShowFooterSeparator Then Items.Add(New ToolTipSeparatorItem())
            If Not String.IsNullOrEmpty(args.Footer.Text) Then Items.Add(New ToolTipItem With {.Text = args.Footer.Text})
        End Sub

        Friend Function GetText() As String
            ' Items become plain lines joined by newlines, and a separator adds no text, so the
            ' title is not set apart and no separator line appears, unlike DevExpress, which draws
            ' the title bold and the separator as a rule.
            Return String.Join(Environment.NewLine, Items.Select(Function(i) i.GetText()).Where(Function(t) Not String.IsNullOrEmpty(t)))
        End Function
    End Class

    ''' <summary>Shows the text of a control's SuperToolTip as its tooltip.</summary>
    Friend NotInheritable Class SuperTipProvider
        Private Shared ReadOnly Tips As New ToolTip()
        Private Shared ReadOnly Assigned As New System.Runtime.CompilerServices.ConditionalWeakTable(Of Control, SuperToolTip)

        Friend Shared Function GetSuperTip(control As Control) As SuperToolTip
            Dim tip As SuperToolTip = Nothing
            Assigned.TryGetValue(control, tip)
            Return tip
        End Function

        Friend Shared Sub SetSuperTip(control As Control, tip As SuperToolTip)
            Dim known As SuperToolTip = Nothing
            If Assigned.TryGetValue(control, known) Then
                Assigned.Remove(control)
            Else
                AddHandler control.MouseEnter, Sub() Tips.SetToolTip(control, If(GetSuperTip(control)?.GetText(), String.Empty))
            End If
            If tip IsNot Nothing Then Assigned.Add(control, tip)
        End Sub
    End Class

    Public Class SuperToolTipSetupArgs
        Public ReadOnly Property Title As New ToolTipItem
        Public ReadOnly Property Contents As New ToolTipItem
        Public ReadOnly Property Footer As New ToolTipItem
        Public Property ShowFooterSeparator As Boolean
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
        Public Property UseBorderColor As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property WordWrap As WordWrap
    End Class

    ''' <summary>Font and colours of a control or of a part of it. Changed lets the owner apply them.</summary>
    Public Class AppearanceObject
        Private _font As Font
        Private _foreColor As Color = Color.Empty
        Private _backColor As Color = Color.Empty

        Public Event Changed As EventHandler

        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Options.UseFont = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Options.UseForeColor = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Options.UseBackColor = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other appearance setters here, BorderColor neither turns on
        ''' Options.UseBorderColor nor raises Changed, and ApplyTo ignores it, whereas DevExpress
        ''' enables UseBorderColor when it is assigned.
        ''' </summary>
        Public Property BorderColor As Color = Color.Empty

        Private _image As Image
        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Options.UseImage = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Puts the font and colours that were set on a control.</summary>
        Friend Sub ApplyTo(target As Control)
            If _font IsNot Nothing Then target.Font = _font
            If Not _foreColor.IsEmpty Then target.ForeColor = _foreColor
            If Not _backColor.IsEmpty Then target.BackColor = _backColor
        End Sub
    End Class

    ''' <summary>A list that tells its owner (through Changed) when items are added or removed.</summary>
    Public Class NotifyingCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Friend Event Changed As EventHandler

        Public Sub AddRange(items As T())
            For Each entry In items
                Add(entry)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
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

    ''' <summary>The serialized image list of a designer; its data is the maker's format and is not read.</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
    End Class

    ''' <summary>The images of an ImageCollection. A key set at an index not yet filled keeps a blank place.</summary>
    Public Class ImageCollectionImages
        Private ReadOnly _images As New List(Of Image)
        Private ReadOnly _keys As New List(Of String)

        Public ReadOnly Property Count As Integer
            Get
                Return _images.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Image
            Get
                If index < 0 OrElse index >= _images.Count Then Return Nothing
                Return _images(index)
            End Get
        End Property

        Public Sub Add(image As Image)
            _images.Add(image)
            _keys.Add(String.Empty)
        End Sub

        Friend Sub Insert(index As Integer, image As Image, name As String)
            index = Math.Max(0, Math.Min(index, _images.Count))
            _images.Insert(index, image)
            _keys.Insert(index, name)
        End Sub

        Public Sub SetKeyName(index As Integer, name As String)
            While _images.Count <= index
                Add(Nothing)
            End While
            _keys(index) = name
        End Sub

    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Images As New ImageCollectionImages
        Public Property ImageStream As ImageCollectionStreamer
        Public Property ImageSize As Size = New Size(16, 16)

        Public Sub AddImage(image As Image)
            Images.Add(image)
        End Sub

        Public Sub InsertImage(image As Image, name As String, resourceType As Type, index As Integer)
            Images.Insert(index, image, name)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>The image at index in an image list given as Object (an ImageCollection or an ImageList).</summary>
        Friend Shared Function GetImage(images As Object, index As Integer) As Image
            If index < 0 Then Return Nothing
            Dim collection = TryCast(images, ImageCollection)
            If collection IsNot Nothing Then Return collection.Images(index)
            Dim list = TryCast(images, ImageList)
            If list IsNot Nothing AndAlso index < list.Images.Count Then Return list.Images(index)
            Return Nothing
        End Function
    End Class

    Public Class HyperlinkClickEventArgs
        Inherits EventArgs
        Public Sub New(link As String, text As String)
            Me.Link = link
            Me.Text = text
        End Sub
        Public ReadOnly Property Link As String
        Public ReadOnly Property Text As String
    End Class

End Namespace

Namespace DevExpress.Utils.Behaviors
    Public Class BehaviorManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Controls
    Public Enum ExpandButtonMode
        Normal
        Inverted
    End Enum
End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>The skin setting. Skins are not drawn: the name is kept and nothing visible changes.</summary>
    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel

        Public Property SkinName As String = "DevExpress Style"

        Public ReadOnly Property ActiveSkinName As String
            Get
                Return SkinName
            End Get
        End Property

        Public Sub SetSkinStyle(skinName As String)
            Me.SkinName = skinName
        End Sub
    End Class

    Public Class DefaultLookAndFeel
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property LookAndFeel As UserLookAndFeel
            Get
                Return UserLookAndFeel.Default
            End Get
        End Property
    End Class

    Public NotInheritable Class DXSkinColors
        Public NotInheritable Class FillColors
            ''' <summary>
            ''' These colours are fixed here; in DevExpress, DXSkinColors.FillColors come from the
            ''' active skin, so they follow SetSkinStyle.
            ''' </summary>
            Public Shared ReadOnly Property Danger As Color = Color.FromArgb(218, 68, 83)
            Public Shared ReadOnly Property Success As Color = Color.FromArgb(76, 175, 80)
        End Class
    End Class

End Namespace

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum
End Namespace

' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraLayout: the layout control is a panel whose controls keep the places the designer gave
' them; its items put a caption before their control and hide it when not visible.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils

    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum

    Public Structure Padding
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Structure

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    ''' <summary>A place in a layout: its name, bounds, caption and visibility.</summary>
    Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _visibility As LayoutVisibility = LayoutVisibility.Always

        Public Property Name As String = String.Empty
        Public Property Text As String = String.Empty
        Public Property CustomizationFormText As String = String.Empty
        ''' <summary>
        ''' Location, Size, MinSize, MaxSize and Padding are only stored and never applied to the
        ''' control, unlike DevExpress, where the layout control sizes and places each control from
        ''' its item.
        ''' </summary>
        Public Property Location As Point
        Public Property Size As Size
        Public Property TextSize As Size
        Public Property TextVisible As Boolean = True
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property Padding As Global.DevExpress.XtraLayout.Utils.Padding
        Public Property AllowHotTrack As Boolean
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject

        Public Property Visibility As LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As LayoutVisibility)
                _visibility = value
                OnVisibilityChanged()
            End Set
        End Property

        Public ReadOnly Property Visible As Boolean
            Get
                ' An item set to OnlyInCustomization counts as visible here, and its control and
                ' caption stay shown, unlike DevExpress, where such an item is hidden at runtime
                ' and appears only while the layout is customized.
                Return _visibility <> LayoutVisibility.Never
            End Get
        End Property

        Protected Overridable Sub OnVisibilityChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A control in a layout with its caption; the caption is a label put before the control.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private _caption As Label

        Public Property Control As Control

        Protected Overrides Sub OnVisibilityChanged()
            Dim shown = Visibility <> LayoutVisibility.Never
            If Control IsNot Nothing Then Control.Visible = shown
            If _caption IsNot Nothing Then _caption.Visible = shown
        End Sub

        ''' <summary>Puts the caption label in the control's container, before the control.</summary>
        Friend Sub ShowCaption()
            If _caption IsNot Nothing OrElse Control Is Nothing OrElse Control.Parent Is Nothing OrElse Not TextVisible OrElse String.IsNullOrEmpty(Text) Then Return
            _caption = New Label() With {.Text = Text, .AutoSize = True, .Visible = Visibility <> LayoutVisibility.Never}
            AppearanceItemCaption.ApplyTo(_caption)
            Dim width = If(TextSize.Width > 0, TextSize.Width, _caption.PreferredWidth)
            _caption.Location = New Point(Math.Max(0, Control.Left - width - 5), Control.Top + 3)
            Control.Parent.Controls.Add(_caption)
        End Sub
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
    End Class

    Public Class LayoutItemCollection
        Inherits Collection(Of BaseLayoutItem)
        Public Sub AddRange(items As BaseLayoutItem())
            For Each entry In items
                Add(entry)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Derives from LayoutControlItem in this stub, so a group has a Control property and can get a
    ''' caption; in DevExpress a group derives from LayoutGroup, not from LayoutControlItem.
    ''' </summary>
    Public Class LayoutControlGroup
        Inherits LayoutControlItem

        Public ReadOnly Property Items As New LayoutItemCollection
        Public Property EnableIndentsWithoutBorders As DefaultBoolean
        Public Property GroupBordersVisible As Boolean = True

        ''' <summary>The items of this group and of the groups in it.</summary>
        Friend Iterator Function AllItems() As IEnumerable(Of BaseLayoutItem)
            For Each item In Items
                Yield item
                Dim group = TryCast(item, LayoutControlGroup)
                If group IsNot Nothing Then
                    For Each inner In group.AllItems()
                        Yield inner
                    Next
                End If
            Next
        End Function
    End Class

    Public Class LayoutOptionsView
        Public Property UseDefaultDragAndDropRendering As Boolean = True
    End Class

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    ''' <summary>A panel of controls laid out by the designer; at EndInit each item gets its caption.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Public Property Root As LayoutControlGroup
        Public ReadOnly Property HiddenItems As New LayoutItemCollection
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm
        Public ReadOnly Property OptionsView As New LayoutOptionsView

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Root Is Nothing Then Return
            For Each item In Root.AllItems().OfType(Of LayoutControlItem)()
                item.ShowCaption()
            Next
        End Sub
    End Class

End Namespace

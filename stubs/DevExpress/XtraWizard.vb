' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraWizard: a wizard shows one page at a time with Back, Next (Finish on the last page)
' and Cancel buttons, and raises its events and its pages' events as it pages forward and back.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace DevExpress.XtraWizard

    Public Enum Direction
        Forward
        Backward
    End Enum

    Public Enum WizardStyle
        Wizard97
        WizardAero
    End Enum

    Public Class WizardPageValidatingEventArgs
        Inherits EventArgs
        Public Sub New(direction As Direction)
            Me.Direction = direction
        End Sub
        Public ReadOnly Property Direction As Direction
        Public Property Valid As Boolean = True
    End Class

    Public Delegate Sub WizardPageValidatingEventHandler(sender As Object, e As WizardPageValidatingEventArgs)

    Public Class WizardPageChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(page As BaseWizardPage, direction As Direction)
            Me.Page = page
            Me.Direction = direction
        End Sub
        Public ReadOnly Property Page As BaseWizardPage
        Public ReadOnly Property Direction As Direction
    End Class

    Public Delegate Sub WizardPageChangingEventHandler(sender As Object, e As WizardPageChangingEventArgs)

    ''' <summary>A page of a wizard, with what its buttons allow and the events raised as the wizard pages.</summary>
    Public Class BaseWizardPage
        Inherits Panel

        Private _allowBack As Boolean = True
        Private _allowNext As Boolean = True
        Private _allowCancel As Boolean = True

        Public Event PageValidating As WizardPageValidatingEventHandler
        Public Event PageCommit As EventHandler
        Public Event PageInit As EventHandler

        Friend Event AllowChanged As EventHandler

        Public Property AllowBack As Boolean
            Get
                Return _allowBack
            End Get
            Set(value As Boolean)
                _allowBack = value
                RaiseEvent AllowChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property AllowNext As Boolean
            Get
                Return _allowNext
            End Get
            Set(value As Boolean)
                _allowNext = value
                RaiseEvent AllowChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property AllowCancel As Boolean
            Get
                Return _allowCancel
            End Get
            Set(value As Boolean)
                _allowCancel = value
                RaiseEvent AllowChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Function Validate(direction As Direction) As Boolean
            Dim e As New WizardPageValidatingEventArgs(direction)
            RaiseEvent PageValidating(Me, e)
            Return e.Valid
        End Function

        Friend Sub Commit()
            RaiseEvent PageCommit(Me, EventArgs.Empty)
        End Sub

        Friend Sub Init()
            RaiseEvent PageInit(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class WizardPage
        Inherits BaseWizardPage
        ''' <summary>
        ''' DescriptionText is stored but never shown in this stub, whereas DevExpress's wizard
        ''' shows it under the page's title in the header.
        ''' </summary>
        Public Property DescriptionText As String
    End Class

    Public Class WelcomeWizardPage
        Inherits BaseWizardPage
        ''' <summary>
        ''' IntroductionText and ProceedText are stored but not shown in this stub; DevExpress draws
        ''' them on the welcome page.
        ''' </summary>
        Public Property IntroductionText As String
        Public Property ProceedText As String
    End Class

    Public Class CompletionWizardPage
        Inherits BaseWizardPage
        ''' <summary>
        ''' FinishText and ProceedText are likewise only stored here, while DevExpress draws them on
        ''' the completion page.
        ''' </summary>
        Public Property FinishText As String
        Public Property ProceedText As String
    End Class

    Public Class WizardPageCollection
        Inherits Collection(Of BaseWizardPage)

        Private ReadOnly _wizard As WizardControl

        Friend Sub New(wizard As WizardControl)
            _wizard = wizard
        End Sub

        Public Sub AddRange(pages As BaseWizardPage())
            For Each page In pages
                Add(page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseWizardPage)
            MyBase.InsertItem(index, item)
            _wizard.OnPageAdded(item)
        End Sub
    End Class

    ''' <summary>
    ''' The wizard: its pages fill the control above a row of buttons. Next validates the page, raises
    ''' SelectedPageChanging (which may cancel), commits the page and shows the next; Back does the same
    ''' backward; Finish and Cancel raise FinishClick and CancelClick and, unless cancelled, close the form.
    ''' </summary>
    Public Class WizardControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 40, .Padding = New Padding(6)}
        Private ReadOnly _cancel As New Button() With {.Text = "Cancel", .AutoSize = True}
        Private ReadOnly _next As New Button() With {.AutoSize = True}
        Private ReadOnly _back As New Button() With {.AutoSize = True}
        Private _selectedPage As BaseWizardPage
        Private _nextText As String = "&Next >"
        Private _finishText As String = "&Finish"

        Public Event SelectedPageChanging As WizardPageChangingEventHandler
        Public Event FinishClick As CancelEventHandler
        Public Event CancelClick As CancelEventHandler

        Public Sub New()
            Pages = New WizardPageCollection(Me)
            _buttons.Controls.AddRange(New Control() {_cancel, _next, _back})
            Controls.Add(_buttons)
            PreviousText = "< &Back"
            AddHandler _back.Click, Sub() MovePrevious()
            AddHandler _next.Click, Sub() If IsLastPage() Then Finish() Else MoveNext(True)
            AddHandler _cancel.Click, Sub() CancelWizard()
            UpdateButtons()
        End Sub

        Public ReadOnly Property Pages As WizardPageCollection
        ''' <summary>
        ''' WizardStyle is only stored here and changes nothing on screen; in DevExpress it switches
        ''' the wizard between the Wizard97 and Aero layouts.
        ''' </summary>
        Public Property WizardStyle As WizardStyle
        ''' <summary>
        ''' UseCancelButton takes effect only at the next UpdateButtons call (a page change, an
        ''' Allow change, a Next or Finish text change, or EndInit); DevExpress's wizard shows or
        ''' hides its Cancel button as soon as the property is set.
        ''' </summary>
        Public Property UseCancelButton As Boolean = True
        Public Property HelpText As String
        ''' <summary>
        ''' Image, ImageWidth, ImageLayout, HeaderImage, ShowHeaderImage and TitleImage are only
        ''' stored in this stub, which draws no pictures; DevExpress's wizard paints these images on
        ''' its pages and header.
        ''' </summary>
        Public Property Image As Image
        Public Property ImageWidth As Integer
        Public Property ImageLayout As ImageLayout
        Public Property HeaderImage As Image
        Public Property ShowHeaderImage As Boolean
        Public Property TitleImage As Image

        Public Property NextText As String
            Get
                Return _nextText
            End Get
            Set(value As String)
                _nextText = value
                UpdateButtons()
            End Set
        End Property

        Public Property FinishText As String
            Get
                Return _finishText
            End Get
            Set(value As String)
                _finishText = value
                UpdateButtons()
            End Set
        End Property

        Public Property PreviousText As String
            Get
                Return _back.Text
            End Get
            Set(value As String)
                _back.Text = value
            End Set
        End Property

        Public Property CancelText As String
            Get
                Return _cancel.Text
            End Get
            Set(value As String)
                _cancel.Text = value
            End Set
        End Property

        Public ReadOnly Property SelectedPageIndex As Integer
            Get
                Return Pages.IndexOf(_selectedPage)
            End Get
        End Property

        ''' <summary>Shows a page; changing it raises SelectedPageChanging, which may cancel, and a move forward commits the page left.</summary>
        Public Property SelectedPage As BaseWizardPage
            Get
                Return _selectedPage
            End Get
            Set(value As BaseWizardPage)
                If value Is _selectedPage OrElse Not Pages.Contains(value) Then Return
                Dim forward = Pages.IndexOf(value) > SelectedPageIndex
                ChangePage(value, If(forward, Direction.Forward, Direction.Backward), forward)
            End Set
        End Property

        ''' <summary>Moves to the next page without validating the current one.</summary>
        Public Sub SetNextPage()
            MoveNext(False)
        End Sub

        Friend Sub OnPageAdded(page As BaseWizardPage)
            page.Dock = DockStyle.Fill
            page.Visible = False
            Controls.Add(page)
            page.BringToFront()
            AddHandler page.AllowChanged, Sub() UpdateButtons()
            If _selectedPage Is Nothing Then ShowPage(page) Else UpdateButtons()
        End Sub

        Private Function IsLastPage() As Boolean
            Return SelectedPageIndex = Pages.Count - 1
        End Function

        Private Sub MoveNext(validate As Boolean)
            Dim index = SelectedPageIndex
            If index < 0 OrElse index >= Pages.Count - 1 Then Return
            If validate AndAlso Not _selectedPage.Validate(Direction.Forward) Then Return
            ChangePage(Pages(index + 1), Direction.Forward, True)
        End Sub

        Private Sub MovePrevious()
            Dim index = SelectedPageIndex
            If index <= 0 Then Return
            If Not _selectedPage.Validate(Direction.Backward) Then Return
            ChangePage(Pages(index - 1), Direction.Backward, False)
        End Sub

        Private Sub ChangePage(page As BaseWizardPage, direction As Direction, commit As Boolean)
            Dim e As New WizardPageChangingEventArgs(page, direction)
            RaiseEvent SelectedPageChanging(Me, e)
            If e.Cancel Then Return
            If commit AndAlso _selectedPage IsNot Nothing Then _selectedPage.Commit()
            ShowPage(page)
            page.Init()
        End Sub

        Private Sub ShowPage(page As BaseWizardPage)
            If _selectedPage IsNot Nothing Then _selectedPage.Visible = False
            _selectedPage = page
            page.Visible = True
            UpdateButtons()
        End Sub

        Private Sub Finish()
            If Not _selectedPage.Validate(Direction.Forward) Then Return
            Dim e As New CancelEventArgs()
            RaiseEvent FinishClick(Me, e)
            If e.Cancel Then Return
            _selectedPage.Commit()
            FindForm()?.Close()
        End Sub

        Private Sub CancelWizard()
            Dim e As New CancelEventArgs()
            RaiseEvent CancelClick(Me, e)
            If Not e.Cancel Then FindForm()?.Close()
        End Sub

        Private Sub UpdateButtons()
            Dim page = _selectedPage
            _back.Enabled = page IsNot Nothing AndAlso SelectedPageIndex > 0 AndAlso page.AllowBack
            _next.Enabled = page IsNot Nothing AndAlso page.AllowNext
            _next.Text = If(page IsNot Nothing AndAlso IsLastPage(), _finishText, _nextText)
            _cancel.Enabled = page Is Nothing OrElse page.AllowCancel
            _cancel.Visible = UseCancelButton
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            UpdateButtons()
        End Sub
    End Class

End Namespace

' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' The ribbon form that the framework's main windows derive from and the progress bar editor of its
' progress dialog.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraBars.Ribbon

    ''' <summary>A form with a ribbon at the top and a status bar at the bottom.</summary>
    Public Class RibbonForm
        Inherits Global.DevExpress.XtraEditors.XtraForm

        Private _ribbon As RibbonControl
        Private _statusBar As RibbonStatusBar

        ''' <summary>The ribbon; setting it docks it at the top.</summary>
        Public Property Ribbon As RibbonControl
            Get
                Return _ribbon
            End Get
            Set(value As RibbonControl)
                _ribbon = value
                If value IsNot Nothing Then value.Dock = DockStyle.Top
            End Set
        End Property

        ''' <summary>The status bar; setting it docks it at the bottom.</summary>
        Public Property StatusBar As RibbonStatusBar
            Get
                Return _statusBar
            End Get
            Set(value As RibbonStatusBar)
                _statusBar = value
                If value IsNot Nothing Then value.Dock = DockStyle.Bottom
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>A progress bar; Properties give its range, Position its value (kept within the range).</summary>
    Public Class ProgressBarControl
        Inherits ProgressBar
        Implements ISupportInitialize

        Public ReadOnly Property Properties As New RepositoryItemProgressBar

        Public Property Position As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Minimum = Math.Min(Properties.Minimum, Properties.Maximum)
                Maximum = Math.Max(Properties.Minimum, Properties.Maximum)
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Position
            End Get
            Set(value As Object)
                Dim number As Integer
                If value IsNot Nothing AndAlso Integer.TryParse(value.ToString(), number) Then Position = number
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Position = Value
        End Sub
    End Class

End Namespace

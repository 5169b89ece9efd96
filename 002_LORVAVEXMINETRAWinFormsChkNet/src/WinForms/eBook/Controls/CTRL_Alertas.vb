Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Controls
''' <summary>
''' The alerts panel of the main window: lists the alerts (title and value; the instructions of the
''' selected one below). "Descartar" takes the selected alert off the panel and "Cerrar" hides the
''' panel; after each, and after GetActiveAlerts, ActionComplited tells the window.
''' </summary>
Public Class CTRL_Alertas

    Private m_Alertas As List(Of CLS_AlertasConfigInfo)

    ''' <summary>
    ''' Raised when the panel has acted: its alerts were reloaded, one was dismissed, or it was closed.
    ''' </summary>
    Public Event ActionComplited As EventHandler

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Whether the window shows the panel; Cerrar sets it to False.
    ''' </summary>
    Public Property controlIsVisible As Boolean

    ''' <summary>
    ''' The alerts on the panel; Nothing for none.
    ''' </summary>
    Public Property Alertas As List(Of CLS_AlertasConfigInfo)
        Get
            Return m_Alertas
        End Get
        Set(value As List(Of CLS_AlertasConfigInfo))
            m_Alertas = value
            Me.ShowAlerts()
        End Set
    End Property

    ''' <summary>
    ''' Reloads the panel with the project's active alerts (CLS_AlertasConfigBAL.VerifyNewAlerts).
    ''' </summary>
    Public Sub GetActiveAlerts()
        Me.Alertas = New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_AlertasConfigBAL().VerifyNewAlerts()
        RaiseEvent ActionComplited(Me, EventArgs.Empty)
    End Sub

    Private Sub ShowAlerts()
        Me.AlertsListView.BeginUpdate()
        Me.AlertsListView.Items.Clear()
        If m_Alertas IsNot Nothing Then
            For Each alert As CLS_AlertasConfigInfo In m_Alertas
                Dim row As New ListViewItem(If(alert.Titulo, String.Empty))
                row.SubItems.Add(If(alert.Valor, String.Empty))
                row.Tag = alert
                Me.AlertsListView.Items.Add(row)
            Next
        End If
        Me.AlertsListView.EndUpdate()
        If Me.AlertsListView.Items.Count > 0 Then Me.AlertsListView.Items(0).Selected = True
        Me.ShowInstructions()
    End Sub

    Private Sub ShowInstructions()
        Dim selected = Me.SelectedAlert()
        Me.InstructionsTextBox.Text = If(selected Is Nothing, String.Empty, If(selected.Instrucciones, String.Empty))
        Me.DismissButton.Enabled = selected IsNot Nothing
    End Sub

    Private Function SelectedAlert() As CLS_AlertasConfigInfo
        If Me.AlertsListView.SelectedItems.Count = 0 Then Return Nothing
        Return CType(Me.AlertsListView.SelectedItems(0).Tag, CLS_AlertasConfigInfo)
    End Function

    Private Sub AlertsListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AlertsListView.SelectedIndexChanged
        Me.ShowInstructions()
    End Sub

    Private Sub DismissButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DismissButton.Click
        Dim selected = Me.SelectedAlert()
        If selected Is Nothing OrElse m_Alertas Is Nothing Then Return
        m_Alertas.Remove(selected)
        Me.ShowAlerts()
        RaiseEvent ActionComplited(Me, EventArgs.Empty)
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Me.controlIsVisible = False
        Me.Visible = False
        RaiseEvent ActionComplited(Me, EventArgs.Empty)
    End Sub

End Class
End Namespace

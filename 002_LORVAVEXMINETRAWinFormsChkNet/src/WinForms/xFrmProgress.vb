Namespace Global.LORVAVEX.MINETRA.WinForms
''' <summary>
''' Shows the progress of a long task: the task writes Value and Message in the first row of its
''' ProgressTable and this window follows them. The bar's range is ProgressBarControl1.Properties
''' (0 to 100 unless the caller sets another Maximum).
''' </summary>
Public Class xFrmProgress

    Private WithEvents m_ProgressTable As LORVAVEX.EVRERA.Data.GeneralTables.ProgressTableDataTable

    Public Sub New(ByVal ProgressTable As LORVAVEX.EVRERA.Data.GeneralTables.ProgressTableDataTable)
        InitializeComponent()
        m_ProgressTable = ProgressTable
        If m_ProgressTable IsNot Nothing AndAlso m_ProgressTable.Rows.Count > 0 Then Me.ShowProgress(m_ProgressTable(0))
    End Sub

    Private Sub m_ProgressTable_RowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs) Handles m_ProgressTable.RowChanged
        Me.ShowProgress(e.Row)
    End Sub

    Private Sub m_ProgressTable_ColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) Handles m_ProgressTable.ColumnChanged
        Me.ShowProgress(e.Row)
    End Sub

    ''' <summary>
    ''' Puts the row's value on the bar and its message on the label, and paints them at once, since
    ''' the task usually runs on the window's own thread.
    ''' </summary>
    Private Sub ShowProgress(ByVal Row As DataRow)
        If Me.IsDisposed OrElse Row Is Nothing OrElse Row.RowState = DataRowState.Deleted OrElse Row.RowState = DataRowState.Detached Then Return
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of DataRow)(AddressOf ShowProgress), Row)
            Return
        End If
        Dim progress = CType(Row, LORVAVEX.EVRERA.Data.GeneralTables.ProgressTableRow)
        Me.ProgressBarControl1.Position = progress.Value
        If Not String.IsNullOrEmpty(progress.Message) Then Me.MessageLabel.Text = progress.Message
        Me.Refresh()
    End Sub

End Class
End Namespace

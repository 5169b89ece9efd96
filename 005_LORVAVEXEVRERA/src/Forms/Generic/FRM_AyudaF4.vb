Namespace Forms.Generic
''' <summary>
''' The list shown by Funciones.ayudaF4x_: the chosen columns of a table, narrowed while the user
''' types to rows where any shown column contains the text.
''' </summary>
Friend Class FRM_AyudaF4
    Inherits Form

    ''' <summary>
    ''' Wraps the caller's table without copying it, so the grid's rows, the row filter and
    ''' SelectedRow all refer to rows of that same table.
    ''' </summary>
    Private ReadOnly View As DataView
    ''' <summary>
    ''' Each key is a column name, used both for binding and for the filter; each value is its
    ''' header caption. List order is the grid's column order.
    ''' </summary>
    Private ReadOnly Columns As List(Of KeyValuePair(Of String, String))
    Private WithEvents SearchTextBox As New TextBox
    Private WithEvents ResultsGrid As New DataGridView
    ''' <summary>
    ''' Only Accept needs WithEvents: Cancel closes the dialog through its DialogResult. Accept has
    ''' no DialogResult, so it closes the dialog only when Choose finds a row.
    ''' </summary>
    Private WithEvents AcceptButtonControl As New Button
    Private ReadOnly CancelButtonControl As New Button

    Public Property SelectedRow As DataRow

    Public Sub New(ByVal Table As DataTable, ByVal Text As String, ByVal Title As String, ByVal Columns As List(Of KeyValuePair(Of String, String)))
        Me.Columns = Columns
        Me.View = New DataView(Table)
        Me.Text = If(String.IsNullOrWhiteSpace(Title), "Ayuda", Title)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(520, 420)
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        SearchTextBox.Dock = DockStyle.Top
        ResultsGrid.Dock = DockStyle.Fill
        ResultsGrid.ReadOnly = True
        ResultsGrid.AllowUserToAddRows = False
        ResultsGrid.AllowUserToDeleteRows = False
        ResultsGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ResultsGrid.MultiSelect = False
        ' Without this, the grid would show every column of the table rather than only the listed
        ' ones.
        ResultsGrid.AutoGenerateColumns = False
        For Each pair In Columns
            ResultsGrid.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = pair.Key, .HeaderText = pair.Value, .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill})
        Next
        ResultsGrid.DataSource = View

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        CancelButtonControl.Text = "Cancelar"
        CancelButtonControl.DialogResult = DialogResult.Cancel
        AcceptButtonControl.Text = "Aceptar"
        buttons.Controls.Add(CancelButtonControl)
        buttons.Controls.Add(AcceptButtonControl)

        ' Docking is laid out from the last added control back to the first. So the button bar and
        ' the search box take their edges first, and the grid, added first, fills what is left.
        Me.Controls.Add(ResultsGrid)
        Me.Controls.Add(SearchTextBox)
        Me.Controls.Add(buttons)
        Me.AcceptButton = AcceptButtonControl
        Me.CancelButton = CancelButtonControl

        ' Setting the text raises TextChanged, so the starting text is already applied as a filter
        ' when the dialog opens.
        SearchTextBox.Text = If(Text, String.Empty).Trim
    End Sub

    ''' <summary>
    ''' Row filter that keeps rows where any shown column contains Text, ignoring case; blank
    ''' text keeps every row.
    ''' </summary>
    Friend Shared Function BuildFilter(ByVal Columns As IEnumerable(Of String), ByVal Text As String) As String
        ' An empty filter string clears RowFilter, so the grid shows every row again.
        If String.IsNullOrWhiteSpace(Text) Then Return String.Empty
        Dim escaped As New System.Text.StringBuilder
        ' Escapes for DataView expressions: a quote is doubled, and brackets and wildcards are
        ' wrapped in brackets so they match literally. For example, "50%" becomes "50[%]".
        For Each c As Char In Text.Trim
            Select Case c
                Case "'"c : escaped.Append("''")
                Case "["c, "]"c, "*"c, "%"c : escaped.Append("[").Append(c).Append("]")
                Case Else : escaped.Append(c)
            End Select
        Next
        ' CONVERT lets numeric and date columns match as text. With columns CODIGO and NOMBRE and
        ' text "ab", this gives "CONVERT([CODIGO], 'System.String') LIKE '%ab%' OR
        ' CONVERT([NOMBRE], 'System.String') LIKE '%ab%'". With no columns, the result is empty
        ' and every row shows.
        Return String.Join(" OR ", Columns.Select(Function(name) String.Format("CONVERT([{0}], 'System.String') LIKE '%{1}%'", name.Replace("]", "\]"), escaped)))
    End Function

    Private Sub SearchTextBox_TextChanged(sender As Object, e As EventArgs) Handles SearchTextBox.TextChanged
        ' Runs on every keystroke, replacing the whole filter each time.
        View.RowFilter = BuildFilter(Columns.Select(Function(x) x.Key), SearchTextBox.Text)
    End Sub

    Private Sub Choose()
        ' When the filter leaves no rows there is no current row, so Accept does nothing and the
        ' dialog stays open.
        If ResultsGrid.CurrentRow Is Nothing Then Return
        Dim item = TryCast(ResultsGrid.CurrentRow.DataBoundItem, DataRowView)
        If item Is Nothing Then Return
        SelectedRow = item.Row
        ' Setting DialogResult closes the modal dialog, and ShowDialog returns OK.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub AcceptButtonControl_Click(sender As Object, e As EventArgs) Handles AcceptButtonControl.Click
        Choose()
    End Sub

    Private Sub ResultsGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles ResultsGrid.CellDoubleClick
        ' RowIndex is -1 for a double-click on the column headers, which must not pick a row.
        If e.RowIndex >= 0 Then Choose()
    End Sub

End Class
End Namespace

' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' DevExpress.XtraGrid: the grid control shows its DataSource through a DataGridView, with the columns
' of its main view; a row handle is the index of the row in that DataGridView.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid

    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String
        Public ReadOnly Property Nodes As New GridLevelNodeCollection
    End Class

    Public Class GridLevelNodeCollection
        Inherits Collection(Of GridLevelNode)
        Public Sub AddRange(nodes As GridLevelNode())
            For Each node In nodes
                Add(node)
            Next
        End Sub
    End Class

    ''' <summary>A summary of a column or group; the DataGridView shows no footer, so it is kept only.</summary>
    Public Class GridSummaryItem
        ''' <summary>
        ''' All three arguments are ignored and nothing is kept, unlike DevExpress, where a summary
        ''' item keeps its summary type, field name and display format.
        ''' </summary>
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
        End Sub
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class

    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem
        ''' <summary>
        ''' showInColumn is dropped as well; in DevExpress it names the column under which the group
        ''' summary is shown.
        ''' </summary>
        Public Sub New(summaryType As SummaryItemType, fieldName As String, showInColumn As GridColumn, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class

    ''' <summary>A grid: its main view's columns over the DataSource, in a DataGridView.</summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _grid As New DataGridView()
        Private _dataSource As Object
        Private _dataMember As String = String.Empty
        Private _mainView As BaseView
        Private _initializing As Boolean

        Public Sub New()
            _grid.Dock = DockStyle.Fill
            _grid.AllowUserToAddRows = False
            _grid.AllowUserToDeleteRows = False
            _grid.RowHeadersVisible = False
            ' Rows are always selected whole, so a view whose MultiSelectMode is CellSelect still
            ' selects full rows here, unlike DevExpress, where that mode selects single cells.
            _grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            _grid.BackgroundColor = SystemColors.Window
            Controls.Add(_grid)
            AddHandler _grid.DataError, Sub(sender, e) e.ThrowException = False
            AddHandler _grid.CellFormatting, AddressOf Grid_CellFormatting
            AddHandler _grid.CellContentClick, AddressOf Grid_CellContentClick
            AddHandler _grid.DoubleClick, Sub(sender, e) _mainView?.RaiseDoubleClick(e)
            AddHandler _grid.Click, Sub(sender, e) _mainView?.RaiseClick(e)
            AddHandler _grid.EditingControlShowing, Sub(sender, e) TryCast(_mainView, ColumnView)?.RaiseShownEditor()
        End Sub

        Friend ReadOnly Property Grid As DataGridView
            Get
                Return _grid
            End Get
        End Property

        Public ReadOnly Property ViewCollection As New ViewCollection
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        ''' <summary>
        ''' Nodes added to LevelTree are only kept: this grid never shows a detail view under a row,
        ''' unlike DevExpress, which shows a level's template view for the related rows.
        ''' </summary>
        Public ReadOnly Property LevelTree As New GridLevelNode
        Public Property MenuManager As Object
        Public Property ShowOnlyPredefinedDetails As Boolean

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                ShowData()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(value As String)
                _dataMember = If(value, String.Empty)
                ShowData()
            End Set
        End Property

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                If value IsNot Nothing Then value.GridControl = Me
                ShowData()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            ShowData()
        End Sub

        ''' <summary>Binds the DataGridView again, with a DataGridView column per visible column of the main view.</summary>
        Friend Sub ShowData()
            If _initializing Then Return
            Dim view = TryCast(_mainView, ColumnView)
            _grid.DataSource = Nothing
            _grid.Columns.Clear()
            _grid.AutoGenerateColumns = view Is Nothing OrElse view.Columns.Count = 0
            If Not _grid.AutoGenerateColumns Then
                Dim properties As PropertyDescriptorCollection = Nothing
                If _dataSource IsNot Nothing Then properties = ItemProperties()
                For Each column In view.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex)
                    _grid.Columns.Add(column.CreateGridColumn(properties?.Find(column.FieldName, True)))
                Next
                Dim selector = view.CheckBoxSelectorField()
                If selector IsNot Nothing AndAlso Not _grid.Columns.Cast(Of DataGridViewColumn).Any(Function(c) c.DataPropertyName = selector) Then
                    _grid.Columns.Insert(0, New DataGridViewCheckBoxColumn() With {.DataPropertyName = selector, .HeaderText = String.Empty, .Width = 30})
                End If
            End If
            If view IsNot Nothing Then
                _grid.ReadOnly = Not view.OptionsBehavior.Editable
                _grid.MultiSelect = view.OptionsSelection.MultiSelect
            End If
            If _dataSource IsNot Nothing Then
                _grid.DataMember = _dataMember
                _grid.DataSource = _dataSource
            End If
            If view IsNot Nothing Then view.ApplySort()
        End Sub

        ''' <summary>The fields of the rows of the DataSource (a table, a view, a data set's member or a list).</summary>
        Private Function ItemProperties() As PropertyDescriptorCollection
            Dim list As Object = _dataSource
            Dim data = TryCast(list, DataSet)
            If data IsNot Nothing AndAlso data.Tables.Contains(_dataMember) Then list = data.Tables(_dataMember)
            If TypeOf list Is IListSource Then list = CType(list, IListSource).GetList()
            If TypeOf list Is ITypedList Then Return CType(list, ITypedList).GetItemProperties(Nothing)
            Dim items = TryCast(list, IList)
            If items IsNot Nothing AndAlso items.Count > 0 AndAlso items(0) IsNot Nothing Then Return TypeDescriptor.GetProperties(items(0))
            Dim listType = list.GetType().GetInterfaces().FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IList(Of )))
            Return If(listType Is Nothing, Nothing, TypeDescriptor.GetProperties(listType.GetGenericArguments()(0)))
        End Function

        Private Function ColumnOf(index As Integer) As GridColumn
            If index < 0 OrElse index >= _grid.Columns.Count Then Return Nothing
            Return TryCast(_grid.Columns(index).Tag, GridColumn)
        End Function

        Private Sub Grid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            ' An empty image cell shows no image.
            If TypeOf _grid.Columns(e.ColumnIndex) Is DataGridViewImageColumn AndAlso IsDBNull(e.Value) Then
                e.Value = Nothing
                e.FormattingApplied = True
                Return
            End If
            Dim column = ColumnOf(e.ColumnIndex)
            If column Is Nothing Then Return
            Dim combo = TryCast(column.ColumnEdit, RepositoryItemImageComboBox)
            Dim progress = TryCast(column.ColumnEdit, RepositoryItemProgressBar)
            If combo IsNot Nothing Then
                e.Value = combo.GetDisplayText(e.Value)
                e.FormattingApplied = True
            ElseIf TypeOf column.ColumnEdit Is RepositoryItemHyperLinkEdit AndAlso column.UnboundType <> UnboundColumnType.Bound Then
                ' An unbound link (a card's button) shows its caption; its expression is not evaluated here.
                e.Value = column.Caption
                e.FormattingApplied = True
            ElseIf progress IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) Then
                ' A progress editor's cell shows its value as text, such as "40%" for 40, rather
                ' than drawing a bar as DevExpress does.
                e.Value = String.Format("{0}%", e.Value)
                e.FormattingApplied = True
            End If
        End Sub

        ''' <summary>A click on a link cell focuses its row and raises the link editor's Click, whose sender is the
        ''' editor holding the cell's value; a link editor without Click handlers opens the link.</summary>
        Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
            Dim column = ColumnOf(e.ColumnIndex)
            If column Is Nothing OrElse e.RowIndex < 0 OrElse Not TypeOf column.ColumnEdit Is RepositoryItemHyperLinkEdit Then Return
            Dim link = _grid.Rows(e.RowIndex).Cells(e.ColumnIndex).FormattedValue
            CType(_mainView, ColumnView).FocusedRowHandle = e.RowIndex
            If CType(column.ColumnEdit, RepositoryItemHyperLinkEdit).RaiseClick(New Global.DevExpress.XtraEditors.HyperLinkEdit() With {.EditValue = link}) Then Return
            If link IsNot Nothing AndAlso Not IsDBNull(link) Then Process.Start(link.ToString())
        End Sub
    End Class

    Public Class ViewCollection
        Inherits Collection(Of BaseView)
        Public Sub AddRange(views As BaseView())
            For Each view In views
                Add(view)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMove As Boolean = True
        Public Property AllowFocus As Boolean = True
        Public Property AllowGroup As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowShowHide As Boolean = True
        Public Property ShowInCustomizationForm As Boolean = True
    End Class

    ''' <summary>A column of a view: the field it shows, its caption, place, width and editor.</summary>
    Public Class GridColumn
        Inherits Component

        Public Property Name As String = String.Empty
        Public Property FieldName As String = String.Empty
        Private _caption As String = String.Empty
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1

        ''' <summary>The view whose Columns hold this column; it shows again when the column changes.</summary>
        Friend Property View As ColumnView

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, String.Empty)
                View?.OnColumnsChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Not value Then _visibleIndex = -1
                View?.OnColumnsChanged()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
                View?.OnColumnsChanged()
            End Set
        End Property

        Public Property Width As Integer = 75
        Public Property ColumnEdit As RepositoryItem
        Public Property UnboundType As UnboundColumnType
        Public Property UnboundExpression As String
        Public Property ToolTip As String
        Public Property CustomizationCaption As String
        Public ReadOnly Property OptionsFilter As New Global.DevExpress.XtraGrid.Views.Base.OptionsFilter
        Public ReadOnly Property Summary As New NotifyingCollection(Of GridSummaryItem)
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property AppearanceCell As New AppearanceObject

        ''' <summary>The DataGridView column that shows this column; the field's type chooses check box or image cells.</summary>
        Friend Function CreateGridColumn(field As PropertyDescriptor) As DataGridViewColumn
            Dim fieldType = If(field Is Nothing, GetType(Object), field.PropertyType)
            Dim shown As DataGridViewColumn
            If TypeOf ColumnEdit Is RepositoryItemCheckEdit OrElse (ColumnEdit Is Nothing AndAlso fieldType Is GetType(Boolean)) Then
                shown = New DataGridViewCheckBoxColumn()
            ElseIf TypeOf ColumnEdit Is RepositoryItemPictureEdit OrElse GetType(Image).IsAssignableFrom(fieldType) OrElse fieldType Is GetType(Byte()) Then
                shown = New DataGridViewImageColumn() With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
            ElseIf TypeOf ColumnEdit Is RepositoryItemHyperLinkEdit Then
                shown = New DataGridViewLinkColumn()
            Else
                shown = New DataGridViewTextBoxColumn()
            End If
            shown.Name = If(String.IsNullOrEmpty(Name), FieldName, Name)
            shown.DataPropertyName = FieldName
            shown.HeaderText = If(String.IsNullOrEmpty(Caption), FieldName, Caption)
            shown.Width = Math.Max(20, Width)
            shown.ReadOnly = OptionsColumn.ReadOnly OrElse Not OptionsColumn.AllowEdit
            shown.SortMode = If(OptionsColumn.AllowSort = DefaultBoolean.False, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
            If AppearanceCell.Font IsNot Nothing Then shown.DefaultCellStyle.Font = AppearanceCell.Font
            If AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center Then shown.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            If TypeOf ColumnEdit Is RepositoryItemMemoEdit Then shown.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            shown.ToolTipText = ToolTip
            shown.Tag = Me
            Return shown
        End Function
    End Class

    Public Class GridColumnSortInfo
        Public Sub New(column As GridColumn, sortOrder As ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
        Friend ReadOnly Property Column As GridColumn
        Friend ReadOnly Property SortOrder As ColumnSortOrder
    End Class

    Public Class LayoutViewColumn
        Inherits GridColumn

        ''' <summary>A card view's column shows in its cards unless it is hidden.</summary>
        Public Sub New()
            Visible = True
        End Sub

        Public Property LayoutViewField As Global.DevExpress.XtraGrid.Views.Layout.LayoutViewField
    End Class

    ''' <summary>The columns of a view; a column added here belongs to the view and shows in its grid.</summary>
    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly _view As ColumnView

        Friend Sub New(view As ColumnView)
            _view = view
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub AddRange(columns As GridColumn())
            For Each column In columns
                Add(column)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.OnColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _view.OnColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _view.OnColumnsChanged()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum GridAnimationType
        [Default]
        NeverAnimate
        AnimateFocusedItem
        AnimateAllContent
    End Enum

    Public Class OptionsBehavior
        Public Property Editable As Boolean = True
        ''' <summary>
        ''' ReadOnly is kept only: ShowData maps just Editable onto the DataGridView, unlike
        ''' DevExpress, where a read-only view also blocks editing of its cells.
        ''' </summary>
        Public Property [ReadOnly] As Boolean
        Public Property AllowAddRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowDeleteRows As DefaultBoolean = DefaultBoolean.Default
        Public Property AutoExpandAllGroups As Boolean
    End Class

    Public Class OptionsSelection
        Public Property MultiSelect As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property MultiSelectMode As Global.DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode
        Public Property CheckBoxSelectorField As String
        Public Property ShowCheckBoxSelectorInColumnHeader As DefaultBoolean
    End Class

    Public Class OptionsFind
        Public Property AllowFindPanel As Boolean = True
    End Class

    Public Class OptionsDetail
        Public Property ShowDetailTabs As Boolean = True
    End Class

    ''' <summary>The editor of the cell being edited; its Properties act on the cell's text box.</summary>
    Public Class CellEditor
        Friend Sub New(editor As TextBox)
            Properties = New RepositoryItemTextEdit(editor)
        End Sub
        Public ReadOnly Property Properties As RepositoryItemTextEdit
    End Class

    Public Class OptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowFooter As Boolean
    End Class

    Public Class OptionsFilter
        Public Property AllowFilter As Boolean = True
        Public Property AllowAutoFilter As Boolean = True
    End Class

    ''' <summary>A view of a grid's data. It reads and moves through the rows of the grid that shows it.</summary>
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private _gridControl As GridControl

        Public Event DoubleClick As EventHandler
        Public Event Click As EventHandler

        Public Property Name As String = String.Empty

        Public Property GridControl As GridControl
            Get
                Return _gridControl
            End Get
            Set(value As GridControl)
                _gridControl = value
            End Set
        End Property

        Friend Sub RaiseDoubleClick(e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub

        Friend Sub RaiseClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A view with columns; row handles are the rows of the DataGridView of its grid.</summary>
    Public Class ColumnView
        Inherits BaseView

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub

        Public Event ShownEditor As EventHandler

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property SortInfo As New NotifyingCollection(Of GridColumnSortInfo)
        Public ReadOnly Property OptionsBehavior As New OptionsBehavior
        Public ReadOnly Property OptionsSelection As New OptionsSelection
        Public ReadOnly Property OptionsView As New OptionsView
        Public ReadOnly Property OptionsFilter As New OptionsFilter

        ''' <summary>The field whose check box selects a row, when rows are selected by check boxes.</summary>
        Friend Function CheckBoxSelectorField() As String
            If OptionsSelection.MultiSelectMode <> Global.DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect OrElse String.IsNullOrEmpty(OptionsSelection.CheckBoxSelectorField) Then Return Nothing
            Return OptionsSelection.CheckBoxSelectorField
        End Function

        ''' <summary>The selected rows: those checked in the selector field, else those selected in the grid.</summary>
        Public Function GetSelectedRows() As Integer()
            If GridControl Is Nothing Then Return New Integer() {}
            Dim selector = CheckBoxSelectorField()
            If selector IsNot Nothing Then
                Return Enumerable.Range(0, RowCount).Where(Function(h)
                                                               Dim value = GetRowCellValue(h, selector)
                                                               Return value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value)
                                                           End Function).ToArray()
            End If
            Return GridControl.Grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray()
        End Function

        ''' <summary>
        ''' An in-range handle comes back unchanged and any other gives -1, so GetRowHandle and
        ''' GetFocusedDataSourceRowIndex use the same numbers; in DevExpress row handles and data
        ''' source indices differ once rows are sorted or grouped.
        ''' </summary>
        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Return If(rowHandle >= 0 AndAlso rowHandle < RowCount, rowHandle, -1)
        End Function

        ''' <summary>The editor of the cell being edited, or Nothing.</summary>
        Public ReadOnly Property ActiveEditor As CellEditor
            Get
                ' Only a text box editing control yields an editor, so a check box or combo cell
                ' being edited gives Nothing here, unlike DevExpress, whose ActiveEditor is the
                ' open editor of any kind; each read wraps the text box in a new CellEditor.
                Dim editor = TryCast(GridControl?.Grid.EditingControl, TextBox)
                Return If(editor Is Nothing, Nothing, New CellEditor(editor))
            End Get
        End Property

        Private ReadOnly Property Rows As DataGridViewRowCollection
            Get
                Return GridControl?.Grid.Rows
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(Rows Is Nothing, 0, Rows.Count)
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                If GridControl Is Nothing OrElse GridControl.Grid.CurrentRow Is Nothing Then Return -1
                Return GridControl.Grid.CurrentRow.Index
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= RowCount Then Return
                Dim grid = GridControl.Grid
                Dim cell = grid.Rows(value).Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(c) c.Visible)
                If cell IsNot Nothing Then grid.CurrentCell = cell
            End Set
        End Property

        Friend Sub RaiseShownEditor()
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnColumnsChanged()
            If GridControl IsNot Nothing AndAlso GridControl.MainView Is Me Then GridControl.ShowData()
        End Sub

        ''' <summary>Sorts the grid by the first entry of SortInfo.</summary>
        Friend Sub ApplySort()
            ' Only the first entry with an order is applied, unlike DevExpress, which sorts by
            ' every entry of SortInfo in turn.
            Dim sort = SortInfo.FirstOrDefault(Function(s) s.SortOrder <> ColumnSortOrder.None)
            If sort Is Nothing OrElse GridControl Is Nothing OrElse GridControl.Grid.DataSource Is Nothing Then Return
            Dim shown = GridControl.Grid.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.Tag Is sort.Column)
            If shown IsNot Nothing AndAlso shown.SortMode <> DataGridViewColumnSortMode.NotSortable Then
                GridControl.Grid.Sort(shown, If(sort.SortOrder = ColumnSortOrder.Ascending, ListSortDirection.Ascending, ListSortDirection.Descending))
            End If
        End Sub

        Friend Function GetRow(rowHandle As Integer) As Object
            If rowHandle < 0 OrElse rowHandle >= RowCount Then Return Nothing
            Return Rows(rowHandle).DataBoundItem
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Dim view = TryCast(GetRow(rowHandle), DataRowView)
            Return If(view Is Nothing, Nothing, view.Row)
        End Function

        Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
            Return If(dataSourceIndex >= 0 AndAlso dataSourceIndex < RowCount, dataSourceIndex, -1)
        End Function

        Public Function GetFocusedDataSourceRowIndex() As Integer
            Return FocusedRowHandle
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        ''' <summary>The value of a field of a row: a column of a DataRowView or a property of an object.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim row = GetRow(rowHandle)
            If row Is Nothing Then Return Nothing
            Dim field = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            Return field?.GetValue(row)
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            SetRowCellValue(rowHandle, column.FieldName, value)
        End Sub

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim row = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim field = TypeDescriptor.GetProperties(row).Find(fieldName, True)
            If field Is Nothing Then Return
            field.SetValue(row, value)
            GridControl.Grid.InvalidateRow(rowHandle)
        End Sub

        Public Function GetFocusedRowCellValue(column As GridColumn) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return GetRowCellValue(FocusedRowHandle, fieldName)
        End Function

        Public Sub SetFocusedRowCellValue(column As GridColumn, value As Object)
            SetRowCellValue(FocusedRowHandle, column, value)
        End Sub

        Public Sub SetFocusedRowCellValue(fieldName As String, value As Object)
            SetRowCellValue(FocusedRowHandle, fieldName, value)
        End Sub

        Public Sub MoveBy(delta As Integer)
            If RowCount > 0 Then FocusedRowHandle = Math.Max(0, Math.Min(RowCount - 1, Math.Max(0, FocusedRowHandle) + delta))
        End Sub

        Public Sub MoveLast()
            FocusedRowHandle = RowCount - 1
        End Sub

        Public Sub BestFitColumns()
            GridControl?.Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
        CheckBoxRowSelect
    End Enum

    Public Class GridView
        Inherits Global.DevExpress.XtraGrid.Views.Base.ColumnView

        Public Property GroupPanelText As String
        ''' <summary>
        ''' GroupCount is kept only and groups no columns, unlike DevExpress, where it groups rows
        ''' by that many leading sorted columns.
        ''' </summary>
        Public Property GroupCount As Integer
        Public ReadOnly Property GroupSummary As New GridSummaryItemCollection
        Public ReadOnly Property OptionsFind As New Global.DevExpress.XtraGrid.Views.Base.OptionsFind
        Public ReadOnly Property OptionsDetail As New Global.DevExpress.XtraGrid.Views.Base.OptionsDetail

        ''' <summary>The grid shows no group rows, so no row is one.</summary>
        Public Function IsGroupRow(rowHandle As Integer) As Boolean
            Return False
        End Function
    End Class

    Public Class GridSummaryItemCollection
        Inherits Collection(Of GridSummaryItem)
        Public Sub AddRange(items As GridSummaryItem())
            For Each entry In items
                Add(entry)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Layout

    Public Enum FieldTextAlignMode
        [Default]
        AutoSize
        CustomSize
    End Enum

    Public Enum LayoutViewMode
        SingleRecord
        Row
        Column
        MultiRow
        MultiColumn
        Carousel
    End Enum

    Public Enum ScrollBarOrientation
        [Default]
        Horizontal
        Vertical
    End Enum

    Public Enum SortFilterButtonShowMode
        [Default]
        Nowhere
        Text
    End Enum

    Public Class LayoutViewAppearances
        Public ReadOnly Property Card As New AppearanceObject
    End Class

    Public Class OptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
    End Class

    Public Class OptionsItemText
        Public Property AlignMode As FieldTextAlignMode
        Public Property TextToControlDistance As Integer
    End Class

    Public Class OptionsMultiRecordMode
        Public Property MaxCardColumns As Integer
        Public Property MaxCardRows As Integer
        Public Property MultiRowScrollBarOrientation As ScrollBarOrientation
    End Class

    Public Class LayoutViewOptionsView
        Public Property AnimationType As Global.DevExpress.XtraGrid.Views.Base.GridAnimationType
        Public Property ShowCardCaption As Boolean = True
        Public Property ShowHeaderPanel As Boolean = True
        Public Property ViewMode As LayoutViewMode
    End Class

    Public Class OptionsField
        Public Property SortFilterButtonShowMode As SortFilterButtonShowMode
    End Class

    ''' <summary>A card view; here its cards are the rows of the grid and the card settings are kept only.</summary>
    Public Class LayoutView
        Inherits Global.DevExpress.XtraGrid.Views.Base.ColumnView

        Public ReadOnly Property Appearance As New LayoutViewAppearances
        Public Property CardMinSize As Size
        Public Property TemplateCard As LayoutViewCard
        Public ReadOnly Property HiddenItems As New Global.DevExpress.XtraLayout.LayoutItemCollection
        Public ReadOnly Property OptionsCustomization As New OptionsCustomization
        Public ReadOnly Property OptionsItemText As New OptionsItemText
        Public ReadOnly Property OptionsMultiRecordMode As New OptionsMultiRecordMode
        Public Shadows ReadOnly Property OptionsView As New LayoutViewOptionsView
    End Class

    Public Class LayoutViewField
        Inherits Global.DevExpress.XtraLayout.LayoutControlItem
        Public Property EditorPreferredWidth As Integer
        Public ReadOnly Property OptionsField As New OptionsField
    End Class

    Public Class LayoutViewCard
        Inherits Global.DevExpress.XtraLayout.LayoutControlGroup
        Public Property HeaderButtonsLocation As GroupElementLocation
        Public ReadOnly Property OptionsItemText As New OptionsItemText
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Layout.Events
    Public Class LayoutViewCardStyleEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class
End Namespace

' Runs a three-page wizard that turns one sheet of a chosen spreadsheet file into a new virtual
' book. Moving forward from FilePage calls ValidateFilePage, which checks the book and the file
' and then has LoadSheets fill workbookData and the sheet list. Moving forward from SheetPage
' calls LoadColumns, which builds the editable mapping grid for the selected sheet. Moving forward
' from PreviewPage calls ValidateColumns, which normalizes names and records keyColumnNames, and
' then SaveBook, which inserts the template and block, runs CreateTables, stores the mapping
' through SaveConfiguration and inserts the key records. The grid's cell editors share
' columnStyles and write their values back into the grid.
Imports System.IO
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms
Imports LORVAVEX.EVRERA.DataAccess

Public NotInheritable Class ExcelImportForm2

    ''' <summary>
    ''' Filled by LoadSheets through its ByRef parameter and read by LoadColumns, which takes the
    ''' table at the sheet list's selected index.
    ''' </summary>
    Private workbookData As DataSet
    Private sheetMarks As Integer()
    ''' <summary>
    ''' Holds the editing text column for each mapping-grid column, indexed by grid column number,
    ''' so the context-menu handlers can update the text box of the cell being edited. It is rebuilt
    ''' on every LoadColumns call.
    ''' </summary>
    Private columnStyles As DataGridTextBoxColumn()
    ''' <summary>
    ''' Makes the spreadsheet engine check in ExcelImportForm2_Activated run on the first activation
    ''' only.
    ''' </summary>
    Private firstActivation As Boolean = True
    ''' <summary>
    ''' When useSavedConfig is True, LoadSheets and LoadColumns read the sheet name and the
    ''' per-column include flag, name and type from this object. SaveConfiguration fills and
    ''' persists it after the tables are created.
    ''' </summary>
    Private fileConfig As CLS_FILE_VIRTUAL_CNF = New CLS_FILE_VIRTUAL_CNF()
    ''' <summary>
    ''' Starts True. ValidateFilePage sets it to False before loading sheets, so the sheet choice
    ''' and the mapping then start from defaults and MappingGroup stays enabled.
    ''' </summary>
    Private useSavedConfig As Boolean = True
    Private sheetNames As String()
    Private importTable As DataTable = New DataTable()
    ''' <summary>
    ''' Key column names produced by ValidateColumns and read by SaveBook, which skips blank entries
    ''' when it builds the key statements.
    ''' </summary>
    Private keyColumnNames As String()
    ''' <summary>
    ''' With the default of 0, ValidateColumns selects every source row. With 1, SourceGrid_GotFocus
    ''' shows its hint message and an existing row selection is kept.
    ''' </summary>
    Private selectionMode As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the next value-type label for the Space key, reading the grid's current cell. The
    ''' cycle runs Exportar Detalle de Cuentas, then Tipo de archivo:, Importar libro, Exportar
    ''' libro and back to Exportar Detalle de Cuentas. Any other text gives the
    ''' ResourceStrings.a(566388350) value.
    ''' </summary>
    Private Function NextValueType(ByVal cell As DataGridCell) As String
        Dim currentValue As String = MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber).ToString()
        Select Case currentValue
            Case "Exportar Detalle de Cuentas"
                Return "Tipo de archivo:"
            Case "Tipo de archivo:"
                Return "Importar libro"
            Case "Exportar libro"
                Return "Exportar Detalle de Cuentas"
            Case "Importar libro"
                Return "Exportar libro"
            Case Else
                Return ResourceStrings.a(566388350)
        End Select
    End Function

    ''' <summary>
    ''' Toggles the include flag between Abrir and Exportar based on the current cell; any other
    ''' text yields an empty string.
    ''' </summary>
    Private Function NextIncludeValue(ByVal cell As DataGridCell) As String
        Dim currentValue As String = MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber).ToString()
        Select Case currentValue
            Case "Abrir"
                Return "Exportar"
            Case "Exportar"
                Return "Abrir"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Toggles the key flag between the ResourceStrings.a(566363747) value and the
    ''' ResourceStrings.a(566363754) value. ValidateColumns counts the first as a key, and
    ''' LoadColumns uses the second as the default. Any other text yields an empty string.
    ''' </summary>
    Private Function NextKeyValue(ByVal cell As DataGridCell) As String
        Dim currentValue As String = MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber).ToString()
        Select Case currentValue
            Case ResourceStrings.a(566363747)
                Return ResourceStrings.a(566363754)
            Case ResourceStrings.a(566363754)
                Return ResourceStrings.a(566363747)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Replaces data with the file's contents and lists the sheet names. Any error is rethrown with
    ''' a prefixed message.
    ''' </summary>
    Private Sub LoadSheets(ByRef data As DataSet, ByVal fileName As String)
        Dim sheetCount As Integer
        Dim workbook As SpreadsheetGear.IWorkbook
        Dim sheets As SpreadsheetGear.ISheets
        Dim index, itemIndex As Integer
        Dim found As Boolean = False
        ' Clearing first keeps repeated forward validations from appending the same sheets again.
        SheetListBox.Items.Clear()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim sheetName As String
            Dim table As DataTable
            Dim folder As String
            ' Files whose uppercased extension equals the ResourceStrings.a(566420121) value are
            ' opened as workbooks with SpreadsheetGear. Any other file is read by
            ' SpreadsheetHelper.ReadSheetTable as a single table.
            If UCase(Path.GetExtension(fileName)) = ResourceStrings.a(566420121) Then
                workbook = SpreadsheetGear.Factory.GetWorkbook(fileName)
                sheets = workbook.Sheets
                ' LoadColumns later takes data.Tables at the list's selected index, so the list
                ' order has to follow the table order of this data set.
                data = workbook.GetDataSet(CType(7, SpreadsheetGear.Data.GetDataFlags))
                sheetCount = sheets.Count
                ReDim Me.sheetMarks(sheetCount)
                For index = 1 To sheetCount
                    ' Names are trimmed before they are listed, so the saved WorkSheetName must
                    ' equal the trimmed name to be preselected.
                    sheetName = sheets(index - 1).Name.Trim()
                    itemIndex = SheetListBox.Items.Add(sheetName)
                    If Me.useSavedConfig AndAlso sheetName = Me.fileConfig.WorkSheetName Then
                        SheetListBox.SelectedIndex = itemIndex
                        found = True
                    End If
                Next
            Else
                ' A non-workbook file shows one fixed list entry. Its data set holds the one table
                ' read by base name from the file's folder.
                sheetCount = 1
                itemIndex = SheetListBox.Items.Add(ResourceStrings.a(566388480))
                If Me.useSavedConfig AndAlso ResourceStrings.a(566388480) = Me.fileConfig.WorkSheetName Then
                    SheetListBox.SelectedIndex = itemIndex
                    found = True
                End If
                data = New DataSet()
                Dim baseName As String = Path.GetFileNameWithoutExtension(fileName)
                folder = Path.GetDirectoryName(fileName)
                table = SpreadsheetHelper.ReadSheetTable(baseName, folder)
                data.Tables.Add(table)
            End If
            ' Falls back to the first entry when no saved configuration is in use or the saved
            ' sheet name was not found. For example, with three sheets and no match, index 0 is
            ' selected.
            If sheetCount > 0 Then
                If Not Me.useSavedConfig Then
                    SheetListBox.SelectedIndex = 0
                ElseIf Not found Then
                    SheetListBox.SelectedIndex = 0
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Errors are rethrown with their message, so ValidateFilePage stops before moving focus
            ' to the sheet list.
            Throw New Exception(ResourceStrings.a(566388498) & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the five-column mapping table for the selected sheet: source name, include flag,
    ''' target name, value type and key flag. It binds the sheet itself to SourceGrid and the
    ''' mapping to MappingGrid, then returns True. Any error is rethrown with a prefixed message.
    ''' </summary>
    Private Function LoadColumns(ByRef data As DataSet) As Boolean
        Dim index As Integer
        Dim column As DataColumn
        Dim sheetIndex, columnCount As Integer
        Dim mappingTable As DataTable
        Dim row As DataRow
        Dim tableStyle As DataGridTableStyle
        Dim sourceTable As DataTable = New DataTable()
        mappingTable = New DataTable()
        Dim columnType As String
        Try
            sheetIndex = SheetListBox.SelectedIndex
            Me.Cursor = Cursors.WaitCursor
            ' A selected index with no table behind it raises an exception, which reaches the
            ' catch below.
            sourceTable = data.Tables(sheetIndex)
            ' For workbook files, the source columns are renamed by SpreadsheetHelper.ColumnLetter
            ' using 1-based positions, so the mapping rows show those names instead of the headers
            ' in the data.
            If UCase(Path.GetExtension(FileNameBox.Text.Trim())) = ResourceStrings.a(566420121) Then
                columnCount = sourceTable.Columns.Count
                For index = 1 To columnCount
                    sourceTable.Columns(index - 1).ColumnName = SpreadsheetHelper.ColumnLetter(index)
                Next
            End If
            SourceGrid.DataSource = sourceTable.DefaultView

            ' All five columns share the same data type from System.Type.GetType. Only the first
            ' column, the source name, is read-only in the table.
            column = New DataColumn(ResourceStrings.a(566388688))
            column.DataType = System.Type.GetType(ResourceStrings.a(566410615))
            column.ReadOnly = True
            mappingTable.Columns.Add(column)

            column = New DataColumn("Abrir")
            column.DataType = System.Type.GetType(ResourceStrings.a(566410615))
            column.ReadOnly = False
            mappingTable.Columns.Add(column)

            column = New DataColumn(ResourceStrings.a(566388706))
            column.DataType = System.Type.GetType(ResourceStrings.a(566410615))
            column.ReadOnly = False
            mappingTable.Columns.Add(column)

            column = New DataColumn(ResourceStrings.a(566388727))
            column.DataType = System.Type.GetType(ResourceStrings.a(566410615))
            column.ReadOnly = False
            mappingTable.Columns.Add(column)

            column = New DataColumn(ResourceStrings.a(566363761))
            column.DataType = System.Type.GetType(ResourceStrings.a(566410615))
            column.ReadOnly = False
            mappingTable.Columns.Add(column)

            mappingTable.TableName = ResourceStrings.a(566388732)

            ' Adds one mapping row per source column. Source and target names both start as the
            ' trimmed column name, the include flag as Abrir, the value type as Exportar Detalle
            ' de Cuentas and the key flag as the non-key value.
            For index = 1 To sourceTable.Columns.Count
                row = mappingTable.NewRow()
                row(ResourceStrings.a(566388688)) = sourceTable.Columns(index - 1).ColumnName.Trim()
                row(ResourceStrings.a(566388706)) = sourceTable.Columns(index - 1).ColumnName.Trim()
                row(ResourceStrings.a(566388727)) = "Exportar Detalle de Cuentas"
                row("Abrir") = "Abrir"
                row(ResourceStrings.a(566363761)) = ResourceStrings.a(566363754)
                mappingTable.Rows.Add(row)
            Next

            ' Saved settings are applied by position: entry 1 updates row 1, and so on. Entries
            ' beyond the source column count are ignored, and the key flag is not restored.
            If Me.useSavedConfig Then
                For index = 1 To Me.fileConfig.IncludeColumn.Length
                    If index <= sourceTable.Columns.Count Then
                        row = mappingTable.Rows(index - 1)
                        ' SaveConfiguration writes the ResourceStrings.a(566419867) value for rows
                        ' marked Abrir, so this comparison restores the flag that was stored.
                        If Me.fileConfig.IncludeColumn(index - 1) = ResourceStrings.a(566419867) Then
                            row("Abrir") = "Abrir"
                        Else
                            row("Abrir") = "Exportar"
                        End If
                        row(ResourceStrings.a(566388706)) = Me.fileConfig.ColumnName(index - 1)
                        columnType = Me.fileConfig.ColumnType(index - 1)
                        ' Reverses the mapping in SaveConfiguration. A stored type that matches
                        ' none of the four cases leaves the default label set by the loop above.
                        Select Case columnType
                            Case ResourceStrings.a(566383997)
                                row(ResourceStrings.a(566388727)) = "Exportar libro"
                            Case ResourceStrings.a(566384509)
                                row(ResourceStrings.a(566388727)) = "Exportar Detalle de Cuentas"
                            Case ResourceStrings.a(566388622)
                                row(ResourceStrings.a(566388727)) = "Tipo de archivo:"
                            Case ResourceStrings.a(566414340)
                                row(ResourceStrings.a(566388727)) = "Importar libro"
                        End Select
                    End If
                Next
            End If

            ' Rows cannot be added or removed. This keeps one mapping row per source column, which
            ' the positional loops in ValidateColumns, CreateTables and SaveConfiguration depend
            ' on.
            mappingTable.DefaultView.AllowNew = False
            mappingTable.DefaultView.AllowDelete = False
            MappingGrid.AllowSorting = False
            tableStyle = New DataGridTableStyle()
            tableStyle.GridColumnStyles.Clear()
            ' The style's MappingName equals the table name, which is how the DataGrid picks this
            ' style for the bound view.
            tableStyle.MappingName = mappingTable.TableName.Trim()
            tableStyle.AllowSorting = False
            MappingGrid.TableStyles.Clear()
            MappingGrid.TableStyles.Add(tableStyle)
            ' When a saved configuration drives the mapping, MappingGroup is disabled.
            If Me.useSavedConfig Then
                MappingGroup.Enabled = False
            Else
                MappingGroup.Enabled = True
            End If
            tableStyle.GridColumnStyles.Clear()
            ' Allocates one slot more than the five columns. Only slots 0 to 4 are filled,
            ' matching the grid column numbers the handlers use.
            ReDim columnStyles(mappingTable.Columns.Count)
            For index = 0 To mappingTable.Columns.Count - 1
                ' Column 0, the source name, is read-only and narrow.
                If index = 0 Then
                    columnStyles(index) = New DataGridTextBoxColumn()
                    columnStyles(index).HeaderText = mappingTable.Columns(index).ColumnName
                    columnStyles(index).MappingName = mappingTable.Columns(index).ColumnName
                    columnStyles(index).NullText = String.Empty
                    columnStyles(index).ReadOnly = True
                    columnStyles(index).Width = 70
                    columnStyles(index).TextBox.MaxLength = 4
                    tableStyle.GridColumnStyles.Add(columnStyles(index))
                End If
                ' Column 1, the include flag, is read-only for typing. Its value changes only
                ' through IncludeTextBox_KeyDown and the NameContextMenu items, and both write
                ' back to the grid.
                If index = 1 Then
                    columnStyles(index) = New DataGridTextBoxColumn()
                    columnStyles(index).HeaderText = mappingTable.Columns(index).ColumnName
                    columnStyles(index).MappingName = mappingTable.Columns(index).ColumnName
                    columnStyles(index).NullText = String.Empty
                    columnStyles(index).ReadOnly = True
                    columnStyles(index).Width = 100
                    columnStyles(index).TextBox.MaxLength = 20
                    columnStyles(index).TextBox.ContextMenu = NameContextMenu
                    tableStyle.GridColumnStyles.Add(columnStyles(index))
                    ' Handlers are attached to the text boxes of the newly created style objects,
                    ' so each LoadColumns call wires its own editors.
                    AddHandler columnStyles(index).TextBox.KeyDown, AddressOf IncludeTextBox_KeyDown
                    AddHandler columnStyles(index).TextBox.Leave, AddressOf ColumnTextBox_Leave
                End If
                ' Column 2, the target name, is the only freely editable column and is limited to
                ' 50 characters.
                If index = 2 Then
                    columnStyles(index) = New DataGridTextBoxColumn()
                    columnStyles(index).HeaderText = mappingTable.Columns(index).ColumnName
                    columnStyles(index).MappingName = mappingTable.Columns(index).ColumnName
                    columnStyles(index).NullText = String.Empty
                    columnStyles(index).Width = 200
                    columnStyles(index).TextBox.MaxLength = 50
                    tableStyle.GridColumnStyles.Add(columnStyles(index))
                End If
                ' Column 3, the value type, changes through TypeTextBox_KeyDown or the
                ' ValueContextMenu items.
                If index = 3 Then
                    columnStyles(index) = New DataGridTextBoxColumn()
                    columnStyles(index).HeaderText = mappingTable.Columns(index).ColumnName
                    columnStyles(index).MappingName = mappingTable.Columns(index).ColumnName
                    columnStyles(index).NullText = String.Empty
                    columnStyles(index).ReadOnly = True
                    columnStyles(index).Width = 100
                    columnStyles(index).TextBox.MaxLength = 20
                    columnStyles(index).TextBox.ContextMenu = ValueContextMenu
                    tableStyle.GridColumnStyles.Add(columnStyles(index))
                    AddHandler columnStyles(index).TextBox.KeyDown, AddressOf TypeTextBox_KeyDown
                    AddHandler columnStyles(index).TextBox.Leave, AddressOf ColumnTextBox_Leave
                End If
                ' Column 4, the key flag, changes through KeyTextBox_KeyDown and shares
                ' ValueContextMenu with column 3.
                If index = 4 Then
                    columnStyles(index) = New DataGridTextBoxColumn()
                    columnStyles(index).HeaderText = mappingTable.Columns(index).ColumnName
                    columnStyles(index).MappingName = mappingTable.Columns(index).ColumnName
                    columnStyles(index).NullText = String.Empty
                    columnStyles(index).ReadOnly = True
                    columnStyles(index).Width = 80
                    columnStyles(index).TextBox.MaxLength = 5
                    columnStyles(index).TextBox.ContextMenu = ValueContextMenu
                    tableStyle.GridColumnStyles.Add(columnStyles(index))
                    AddHandler columnStyles(index).TextBox.KeyDown, AddressOf KeyTextBox_KeyDown
                    AddHandler columnStyles(index).TextBox.Leave, AddressOf ColumnTextBox_Leave
                End If
            Next
            ' The view is bound after the styles are in place, so the grid renders with them.
            MappingGrid.DataSource = mappingTable.DefaultView
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Throw New Exception(ResourceStrings.a(566388630) & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Order matters: template insert, then block insert (needs the template code), then
    ''' CreateTables (needs CVE_BLOQ), then SaveConfiguration, then the key records. Returns 0 on
    ''' completion, and -1 after an insert-failure message or on errors.
    ''' </summary>
    Private Function SaveBook(ByRef templateCode As Integer) As Integer
        Dim documentCode, blockCode As Integer
        Dim sql As String
        Dim keyIndex As Integer
        Dim template As New CLS_PLANTILLA()
        Dim result As Integer
        Dim block As New CLS_BLOQUE()
        sql = String.Empty
        Dim keyNames As String()
        Dim keyName As String
        Dim columnIndexes As Integer()
        Dim columnCount, rowCount As Integer
        Dim columnList As String = String.Empty
        columnIndexes = Nothing
        Dim columnTypes As String() = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Reset first, so the caller sees 0 when the method stops before a template exists.
            templateCode = 0
            template.DESC_DOC = BookNameBox.Text.Trim()
            template.CommonTemplate = 1
            ' A result of zero or less means the template insert failed.
            documentCode = template.insert()
            If documentCode <= 0 Then
                MessageBox.Show(ResourceStrings.a(566363650), ResourceStrings.a(566412730))
                Return -1
            End If
            ' This code is passed back to PreviewPage_PageValidating, which opens the book form
            ' with it.
            templateCode = documentCode
            With block
                .DES_BLOQ = BookNameBox.Text.Trim()
                .CVE_DOC = documentCode
                .BOOKVIRTUAL = 1
                ' The block points at the new template and is flagged virtual; its own code comes
                ' back from insert.
                blockCode = .insert()
            End With
            If blockCode <= 0 Then
                MessageBox.Show(ResourceStrings.a(566363863), ResourceStrings.a(566420196), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return -1
            End If
            ' CreateTables builds its SQL from CVE_BLOQ, so the returned code is copied onto the
            ' block first.
            block.CVE_BLOQ = blockCode
            result = 0
            ' CreateTables fills columnIndexes with the grid rows of the included columns, and
            ' SaveConfiguration stores them. The other ByRef outputs are not read here.
            result = Me.CreateTables(block, documentCode, columnCount, rowCount, columnIndexes, columnList, columnTypes)
            ' Runs only when CreateTables succeeded; an error in SaveConfiguration ends SaveBook
            ' with -1.
            If result = 0 Then Me.SaveConfiguration(blockCode, documentCode, columnIndexes)
            If result = 0 Then
                sql = String.Empty
                keyNames = Me.keyColumnNames
                ' Builds one batch with a statement for each non-blank key name. Each statement
                ' carries the block code, the key name, the file name and the sheet name, with
                ' single quotes in the file and sheet names doubled. For keys ID and CODE, the
                ' batch holds two statements.
                For keyIndex = 0 To keyNames.Length - 1
                    keyName = keyNames(keyIndex)
                    If keyName.Trim().Length > 0 Then
                        sql = sql & ResourceStrings.a(566363900) & CStr(blockCode) & ResourceStrings.a(566420302) & keyName & ResourceStrings.a(566368615) & FileNameBox.Text.Trim().Replace("'", "''") & ResourceStrings.a(566420309) & SheetListBox.Items(SheetListBox.SelectedIndex).ToString().Replace("'", "''") & ResourceStrings.a(566368627)
                    End If
                Next
                Try
                    ' A negative count from ExecuteNonQuery is treated as a failure and ends with
                    ' -1.
                    If SqlHelper.ExecuteNonQuery(sql, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.a(566395683), ResourceStrings.a(566423485), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Me.Cursor = Cursors.Default
                        Return -1
                    End If
                Catch ex As Exception
                    ' On an exception the user chooses: No returns -1, while Yes goes on to the
                    ' success message and returns 0.
                    If MessageBox.Show(ResourceStrings.a(566395794) & ex.Message, ResourceStrings.a(566423485), MessageBoxButtons.YesNo, MessageBoxIcon.Hand) = DialogResult.No Then
                        Me.Cursor = Cursors.Default
                        Return -1
                    End If
                End Try
                MessageBox.Show(ResourceStrings.a(566368639) & BookNameBox.Text.Trim() & ResourceStrings.a(566368530) & CStr(blockCode), ResourceStrings.a(566420196), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
            ' Returns 0 after the success message. Otherwise it returns the -1 from CreateTables,
            ' in which case neither the configuration nor the keys were written.
            Return result
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566368708) & ex.Message)
            Return -1
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Checks the included rows of the mapping grid, writes normalized names back to it and fills
    ''' keyColumnNames. It returns True when all checks pass and False after showing a
    ''' duplicate-name message. Every other failure throws, after moving the grid to the offending
    ''' row where there is one.
    ''' </summary>
    Private Function ValidateColumns() As Boolean
        Dim index As Integer
        Dim columnName As String
        Dim rowCount As Integer
        Dim names As String()
        Dim other As Integer
        Dim includedCount As Integer = 0
        Dim nameList As String = String.Empty
        Dim keyList As String = String.Empty
        Dim keyCount As Integer = 0
        Dim includedRows As New System.Collections.Generic.List(Of Integer)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The row count is read late-bound from the bound view through CallByName.
            rowCount = CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566388241), CallType.Get))
            For index = 1 To rowCount
                ' Only rows whose include flag is Abrir are checked; excluded rows may keep any
                ' name.
                If CStr(MappingGrid(index - 1, 1)) = "Abrir" Then
                    includedCount += 1
                    includedRows.Add(index - 1)
                    columnName = MappingGrid(index - 1, 2).ToString().Trim()
                    ' Spaces become underscores and the result is written back, so CreateTables
                    ' and SaveConfiguration use the same name. For example, Fecha Alta becomes
                    ' Fecha_Alta.
                    columnName = columnName.Replace(" "c, "_"c)
                    MappingGrid(index - 1, 2) = columnName
                    If columnName.Trim().Length = 0 Then
                        MappingGrid.CurrentRowIndex = index - 1
                        Throw New Exception(ResourceStrings.a(566388253))
                    End If
                    ' Reserved names are rejected by ModFunciones.isReservedName before the
                    ' character check runs.
                    If ModFunciones.isReservedName(columnName.Trim()) Then
                        MappingGrid.CurrentRowIndex = index - 1
                        Throw New Exception(ResourceStrings.a(566388436) & columnName.Trim() & ResourceStrings.a(566388468))
                    End If
                    If Not IsIdentifierName(columnName.Trim()) Then
                        MappingGrid.CurrentRowIndex = index - 1
                        Throw New Exception("El nombre de columna " & columnName.Trim() & " contiene caracteres no válidos.")
                    End If
                    ' Collects included names in grid order. includedRows holds the grid row of
                    ' each name at the same position, which is used to locate duplicates below.
                    nameList = nameList & columnName.Trim() & ResourceStrings.a(566418609)
                    ' A row counts as a key only when its flag equals the value that
                    ' KeyTextBox_KeyDown sets for the S key.
                    If MappingGrid(index - 1, 4).ToString().Trim() = ResourceStrings.a(566363747) Then
                        keyCount += 1
                        keyList = keyList & columnName.Trim() & ResourceStrings.a(566418609)
                    End If
                End If
            Next
            ' At least one included column and at least one key column are required.
            If includedCount < 1 Then
                Throw New Exception(ResourceStrings.a(566388387))
            End If
            If keyCount < 1 Then
                Throw New Exception(ResourceStrings.a(566368751))
            End If
            names = nameList.Split(New Char() {","c})
            Me.keyColumnNames = keyList.Split(New Char() {","c})
            Dim selected As Boolean
            ' Compares names pairwise in uppercase, so Codigo and CODIGO collide. The first name
            ' of a colliding pair selects its grid row through includedRows.
            For index = 1 To names.Length - 1
                For other = index + 1 To names.Length - 1
                    If names(index - 1).ToUpper() = names(other - 1).ToUpper() Then
                        MappingGrid.CurrentRowIndex = includedRows(index - 1)
                        MessageBox.Show(ResourceStrings.a(566388436) & names(index - 1) & ResourceStrings.a(566393167), ResourceStrings.a(566412730))
                        ' Returns False rather than throwing, so PreviewPage_PageValidating keeps
                        ' the page without showing a second message.
                        Return False
                    End If
                Next
            Next
            ' If no source row is selected, or selectionMode is 0, every source row is selected.
            selected = False
            For index = 1 To CInt(CallByName(SourceGrid.DataSource, ResourceStrings.a(566388241), CallType.Get))
                If SourceGrid.IsSelected(index - 1) Then
                    selected = True
                    Exit For
                End If
            Next
            If Not selected Or Me.selectionMode = 0 Then
                For index = 1 To CInt(CallByName(SourceGrid.DataSource, ResourceStrings.a(566388241), CallType.Get))
                    SourceGrid.Select(index - 1)
                Next
            End If
            Return True
        Catch ex As Exception
            ' Rethrown so that PreviewPage_PageValidating shows the message and keeps the page.
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True when every character is a letter, a digit, _, $ or #. Char.IsLetterOrDigit
    ''' accepts Unicode letters, so Año passes while Año-1 fails on the hyphen. An empty name also
    ''' passes, which is why ValidateColumns checks for emptiness first.
    ''' </summary>
    Friend Shared Function IsIdentifierName(ByVal name As String) As Boolean
        For Each c As Char In name
            If Not (Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "$"c OrElse c = "#"c) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Copies the book and file details and every mapping row, included or not, into fileConfig and
    ''' persists it with saveConf. Errors are rethrown with the message and stack trace.
    ''' </summary>
    Private Sub SaveConfiguration(ByVal bookCode As Integer, ByVal templateCode As Integer, ByVal columnCodes As Integer())
        Dim index As Integer
        Dim columnTypes As String(), includeColumns As String()
        Dim valueType As String
        Dim columnNames As String(), originalNames As String(), keyColumns As String()
        Dim rowCount As Integer
        Try
            ' Each per-row array gets one entry per mapping row, using a row count read late-bound
            ' from the bound view. columnCodes, by contrast, holds only the grid rows of included
            ' columns.
            ReDim includeColumns(CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get) - 1))
            ReDim columnNames(CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get) - 1))
            ReDim columnTypes(CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get) - 1))
            ReDim originalNames(CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get) - 1))
            ReDim keyColumns(CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get) - 1))
            Me.fileConfig.BookName = BookNameBox.Text.Trim()
            Me.fileConfig.bookCode = bookCode
            Me.fileConfig.templateCode = templateCode
            Me.fileConfig.lastFileImported = FileNameBox.Text.Trim()
            Me.fileConfig.lastImportDate = Now
            ' The sheet name is stored as listed, already trimmed by LoadSheets, so a later
            ' LoadSheets can match it.
            Me.fileConfig.WorkSheetName = SheetListBox.Items(SheetListBox.SelectedIndex).ToString()
            Me.fileConfig.ColumnCode = columnCodes
            rowCount = CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566426137), CallType.Get))
            For index = 1 To rowCount
                If MappingGrid(index - 1, 1).ToString() = "Abrir" Then
                    ' Included rows store the value that LoadColumns reads back as Abrir. Every
                    ' other row stores the ResourceStrings.a(566383997) value, which also serves
                    ' as the Exportar libro type code below.
                    includeColumns(index - 1) = ResourceStrings.a(566419867)
                Else
                    includeColumns(index - 1) = ResourceStrings.a(566383997)
                End If
                columnNames(index - 1) = MappingGrid(index - 1, 2).ToString().Trim()
                valueType = MappingGrid(index - 1, 3).ToString()
                ' Translates the label into a stored type code. Anything not matched, including
                ' Importar libro, stores the code that LoadColumns maps back to Importar libro.
                Select Case valueType
                    Case "Tipo de archivo:"
                        columnTypes(index - 1) = ResourceStrings.a(566388622)
                    Case "Exportar libro"
                        columnTypes(index - 1) = ResourceStrings.a(566383997)
                    Case "Exportar Detalle de Cuentas"
                        columnTypes(index - 1) = ResourceStrings.a(566384509)
                    Case Else
                        columnTypes(index - 1) = ResourceStrings.a(566414340)
                End Select
                ' The key flag is stored exactly as shown in the grid, without translation.
                keyColumns(index - 1) = MappingGrid(index - 1, 4).ToString()
                originalNames(index - 1) = MappingGrid(index - 1, 0).ToString().Trim()
            Next
            Me.fileConfig.ColumnName = columnNames
            Me.fileConfig.ColumnType = columnTypes
            Me.fileConfig.IncludeColumn = includeColumns
            Me.fileConfig.KeyColumn = keyColumns
            Me.fileConfig.OriginalName = originalNames
            Me.fileConfig.saveConf()
        Catch ex As Exception
            ' Errors are rethrown, so the caller stops before the key inserts.
            Throw New Exception(ResourceStrings.a(566393786) & ex.Message & ResourceStrings.a(566419310) & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a step size from a count: below 100 gives 2, below 1000 gives 100, and anything else
    ''' gives 500. For example, 250 gives 100 and 1000 gives 500.
    ''' </summary>
    Private Function GetProgressStep(ByVal count As Integer) As Integer
        If count < 100 Then
            Return 2
        ElseIf count < 1000 Then
            Return 100
        Else
            Return 500
        End If
    End Function

    ''' <summary>
    ''' Checks run in order: book name, existing book (rejected only when a template with that name
    ''' is also found), file name, file length, Excel file. Each failure throws; the length check
    ''' also refocuses the file box first.
    ''' </summary>
    Private Sub ValidateFilePage()
        Dim fileLength As Long
        Dim block As CLS_BLOQUE
        Try
            If BookNameBox.Text.Trim().Length = 0 Then
                Throw New Exception(ResourceStrings.a(566368669))
            End If
            block = New CLS_BLOQUE()
            If (New LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_Book()).ChkifBookExists(BookNameBox.Text.Trim()) Then
                If block.GetPlantillabyNombre(BookNameBox.Text.Trim()) > 0 Then
                    Throw New Exception(ResourceStrings.a(566368350))
                End If
            End If
            If FileNameBox.Text.Trim().Length = 0 Then
                Throw New Exception(ResourceStrings.a(566368298))
            End If
            If Not SpreadsheetHelper.TryGetFileLength(FileNameBox, fileLength) Then
                FileNameBox.Focus()
                Throw New Exception("No se puede leer el archivo " & FileNameBox.Text.Trim() & ".")
            End If
            If Not SpreadsheetHelper.IsExcelFile(FileNameBox.Text.Trim()) Then
                Throw New Exception(ResourceStrings.a(566387962))
            End If
            ' Cleared before loading, so LoadSheets and LoadColumns ignore the saved sheet and
            ' column settings for a file chosen here.
            Me.useSavedConfig = False
            ' Fills workbookData, which LoadColumns reads on the next page.
            Me.LoadSheets(Me.workbookData, FileNameBox.Text.Trim())
            SheetListBox.Focus()
        Catch ex As Exception
            ' FilePage_PageValidating catches this, shows the message and keeps the page.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help dialog for one of the row value boxes. The box's current help id, read
    ''' late-bound, preselects the dialog, and after OK with a selection the id and description are
    ''' written back to the box. The Using block disposes the dialog, and errors are only shown.
    ''' </summary>
    Private Sub ShowHelp(ByVal sender As Object)
        Try
            Using helpForm As New xEBC140012()
                With helpForm
                    If CallByName(sender, ResourceStrings.a(566393982), CallType.Get) IsNot Nothing Then
                        .CurrentHelp = CInt(CallByName(sender, ResourceStrings.a(566393982), CallType.Get))
                    End If
                    If .ShowDialog() = DialogResult.OK AndAlso .SelectedHelp IsNot Nothing Then
                        CallByName(sender, ResourceStrings.a(566393982), CallType.Let, .SelectedHelp.Id)
                        CallByName(sender, ResourceStrings.a(566407155), CallType.Let, .SelectedHelp.Description)
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format(ResourceStrings.a(566393860), ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick from CLS_EXCEL_IMPORT_LIST.getAllCommonTemplatesList through
    ''' Funciones.ayudaF4x_, starting from the current box text. A picked row sets the box's Text
    ''' and then its Tag; when no row comes back, both stay unchanged.
    ''' </summary>
    Private Sub ShowTemplateHelp()
        Dim selectedRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            selectedRow = LORVAVEX.EVRERA.Funciones.ayudaF4x_(CLS_EXCEL_IMPORT_LIST.getAllCommonTemplatesList(), KeyColumnBox.Text, ResourceStrings.a(566394631), ResourceStrings.a(566394653), ResourceStrings.a(566405671), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
            If selectedRow IsNot Nothing Then
                ' Text is assigned before Tag, so KeyColumnBox_TextChanged runs on the Text change
                ' before the Tag assignment.
                KeyColumnBox.Text = selectedRow(ResourceStrings.a(566394670)).ToString().Trim()
                KeyColumnBox.Tag = selectedRow(ResourceStrings.a(566420388)).ToString().Trim()
            End If
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566394687) & ex.Message, ResourceStrings.a(566412730))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds one SQL batch from the block code, the block's header and detail field lists and the
    ''' included mapping rows, runs it once, and returns 0, or -1 after showing the error. The
    ''' included rows also fill columnIndexes, columnTypes and columnList, and columnCount and
    ''' rowCount are set, all through ByRef.
    ''' </summary>
    Private Function CreateTables(ByRef block As CLS_BLOQUE, ByVal templateCode As Integer, ByRef columnCount As Integer, ByRef rowCount As Integer, ByRef columnIndexes As Integer(), ByRef columnList As String, ByRef columnTypes As String()) As Integer
        Dim sql As String
        Dim index, includedIndex, blockCode As Integer
        Dim valueType, columnName As String
        Dim lastRow As Integer
        Dim dataType As String = String.Empty
        Dim result As Integer
        Try
            blockCode = block.CVE_BLOQ
            ' The header statement starts with the block code and block.sqlCamposENC, and a column
            ' definition is appended for each included row.
            sql = ResourceStrings.a(566400316) & CStr(blockCode) & ResourceStrings.a(566416583) & block.sqlCamposENC
            lastRow = CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566388241), CallType.Get))
            For index = 1 To lastRow
                If MappingGrid(index - 1, 1).ToString().Trim() = "Abrir" Then
                    ' The arrays grow by one for each included row. With rows 0 and 2 included,
                    ' columnIndexes ends as {0, 2} and columnCount as 2.
                    ReDim Preserve columnIndexes(includedIndex)
                    ReDim Preserve columnTypes(includedIndex)
                    columnIndexes(includedIndex) = index - 1
                    columnName = MappingGrid(index - 1, 2).ToString().Trim()
                    valueType = MappingGrid(index - 1, 3).ToString().Trim()
                    columnTypes(includedIndex) = valueType
                    ' dataType is set only when the label matches one of the four; otherwise it
                    ' keeps the value from the previous included row.
                    If valueType = "Tipo de archivo:" Then
                        dataType = ResourceStrings.a(566365551)
                    End If
                    If valueType = "Exportar Detalle de Cuentas" Then
                        dataType = ResourceStrings.a(566365560)
                    End If
                    If valueType = "Importar libro" Then
                        dataType = ResourceStrings.a(566365452)
                    End If
                    If valueType = "Exportar libro" Then
                        dataType = ResourceStrings.a(566365469)
                    End If
                    ' The column name is concatenated directly into the SQL. ValidateColumns has
                    ' already limited it to letters, digits, _, $ and # and rejected reserved
                    ' names.
                    sql = sql & ResourceStrings.a(566365481) & columnName & ResourceStrings.a(566365488) & dataType & ResourceStrings.a(566365503)
                    columnList = columnList & ResourceStrings.a(566418609) & columnName
                    includedIndex += 1
                End If
            Next
            sql &= ResourceStrings.a(566400563)
            columnCount = includedIndex
            ' rowCount counts every mapping row, included or not.
            rowCount = CInt(CallByName(MappingGrid.DataSource, ResourceStrings.a(566388241), CallType.Get))
            ' Appends the detail statement and then further statements combining the block and
            ' template codes, all in the same batch.
            sql = sql & ResourceStrings.a(566398626) & CStr(blockCode) & ResourceStrings.a(566416583) & block.sqlCamposDET & ResourceStrings.a(566400563)
            sql = sql & ResourceStrings.a(566368485) & CStr(blockCode) & ResourceStrings.a(566420488)
            sql = sql & ResourceStrings.a(566364464) & CStr(blockCode) & ResourceStrings.a(566418609) & CStr(templateCode) & ResourceStrings.a(566368414) & CStr(blockCode) & ResourceStrings.a(566368431) & CStr(blockCode) & ResourceStrings.a(566420343)
            ' Only an exception from this call leads to -1; the count it returns does not affect
            ' the result.
            SqlHelper.ExecuteNonQuery(sql, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            result = 0
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566365666) & ex.Message)
            result = -1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Fills FileNameBox from the file picker. An empty result means nothing was chosen, and focus
    ''' returns to the box. A path of up to 50 characters must be an Excel file, or the box is
    ''' cleared with a message. A longer path, for example one of 60 characters, stays in the box
    ''' and only a message is shown.
    ''' </summary>
    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        Dim length As Integer
        Dim fileName As String = SpreadsheetHelper.BrowseForFile(String.Empty, String.Empty)
        length = fileName.Length
        If length = 0 Then
            FileNameBox.Focus()
            Return
        End If
        FileNameBox.Text = fileName
        FileNameBox.Properties.MaxLength = 50
        If FileNameBox.Properties.MaxLength >= length Then
            If Not SpreadsheetHelper.IsExcelFile(FileNameBox.Text.Trim()) Then
                FileNameBox.Text = String.Empty
                MessageBox.Show(ResourceStrings.a(566387962))
                Return
            End If
        Else
            MessageBox.Show(ResourceStrings.a(566387889), ResourceStrings.a(566412730), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' Without a positive book id from CLS_CONFIGIMPORTEXCEL.getBookId, the form shows a message
    ''' and disposes itself.
    ''' </summary>
    Private Sub ExcelImportForm2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        FormNameBarStaticItem.Caption = Me.Name
        BookNameBox.Tag = String.Empty
        If CLS_CONFIGIMPORTEXCEL.getBookId() <= 0 Then
            MessageBox.Show(ResourceStrings.a(566388289), ResourceStrings.a(566412730))
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the four value menu items. The sender's value, read late-bound, goes into the
    ''' current grid cell and into that column's editing text box in columnStyles, so the visible
    ''' editor and the row agree.
    ''' </summary>
    Private Sub ValueMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ValueMenuItemOne.Click, ValueMenuItemTwo.Click, ValueMenuItemThree.Click, ValueMenuItemFour.Click
        MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber) = CallByName(sender, ResourceStrings.a(566407155), CallType.Get)
        columnStyles(MappingGrid.CurrentCell.ColumnNumber).TextBox.Text = CStr(CallByName(sender, ResourceStrings.a(566407155), CallType.Get))
    End Sub

    ''' <summary>
    ''' Works like ValueMenuItem_Click, for the two name menu items attached to the include column.
    ''' </summary>
    Private Sub NameMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NameMenuItemOne.Click, NameMenuItemTwo.Click
        MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber) = CallByName(sender, ResourceStrings.a(566407155), CallType.Get)
        columnStyles(MappingGrid.CurrentCell.ColumnNumber).TextBox.Text = CStr(CallByName(sender, ResourceStrings.a(566407155), CallType.Get))
    End Sub

    ''' <summary>
    ''' Letter shortcuts set a label directly (C, F, N, T), and Space steps through NextValueType.
    ''' Whatever key was pressed, the text box value is then read back into the current grid cell,
    ''' which is how the read-only column gets its value.
    ''' </summary>
    Private Sub TypeTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.C Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Tipo de archivo:")
        End If
        If e.KeyCode = Keys.F Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Importar libro")
        End If
        If e.KeyCode = Keys.N Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Exportar libro")
        End If
        If e.KeyCode = Keys.T Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Exportar Detalle de Cuentas")
        End If
        If e.KeyCode = Keys.Space Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, Me.NextValueType(MappingGrid.CurrentCell))
        End If
        MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber) = CallByName(sender, ResourceStrings.a(566407155), CallType.Get)
    End Sub

    ''' <summary>
    ''' S and N set the two key flag values, and Space toggles between them. The value is then
    ''' copied into the current grid cell, as in TypeTextBox_KeyDown.
    ''' </summary>
    Private Sub KeyTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.S Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, ResourceStrings.a(566363747))
        End If
        If e.KeyCode = Keys.N Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, ResourceStrings.a(566363754))
        End If
        If e.KeyCode = Keys.Space Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, Me.NextKeyValue(MappingGrid.CurrentCell))
        End If
        MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber) = CallByName(sender, ResourceStrings.a(566407155), CallType.Get)
    End Sub

    Private Sub IncludeTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.I Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Abrir")
        End If
        If e.KeyCode = Keys.N Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, "Exportar")
        End If
        If e.KeyCode = Keys.Space Then
            CallByName(sender, ResourceStrings.a(566405753), CallType.Let, Me.NextIncludeValue(MappingGrid.CurrentCell))
        End If
        MappingGrid(MappingGrid.CurrentRowIndex, MappingGrid.CurrentCell.ColumnNumber) = CallByName(sender, ResourceStrings.a(566407155), CallType.Get)
    End Sub

    ''' <summary>
    ''' Invokes a method on the editing text box, late-bound, when focus leaves it.
    ''' </summary>
    Private Sub ColumnTextBox_Leave(ByVal sender As Object, ByVal e As EventArgs)
        CallByName(sender, ResourceStrings.a(566388228), CallType.Method)
    End Sub

    ''' <summary>
    ''' Focus handlers throughout the form set a hint on the base form's message bar when a control
    ''' is entered and clear it when the control is left.
    ''' </summary>
    Private Sub MappingGrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MappingGrid.GotFocus
        MyBase.SetProgramMessage(ResourceStrings.a(566393111))
    End Sub

    Private Sub SourceGrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles SourceGrid.GotFocus
        ' The hint is shown only when selectionMode is 1; otherwise the bar is cleared.
        If Me.selectionMode = 1 Then
            MyBase.SetProgramMessage(ResourceStrings.a(566393222))
            Return
        End If
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    Private Sub MappingGrid_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MappingGrid.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    Private Sub SourceGrid_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles SourceGrid.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    Private Sub FileNameBox_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FileNameBox.KeyUp
        ' F4 opens the file picker, as the browse button and a double click do.
        If e.KeyCode = Keys.F4 Then
            Me.BrowseButton_Click(sender, e)
        End If
    End Sub

    Private Sub FileNameBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameBox.GotFocus
        MyBase.SetProgramMessage(ResourceStrings.a(566393686))
    End Sub

    Private Sub FileNameBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameBox.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    Private Sub BrowseButton_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.GotFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    Private Sub ClearMessage(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' On the first activation only, creating an empty SpreadsheetGear workbook confirms the
    ''' library can load. If that throws, the form shows a message and disposes itself. FileNameBox
    ''' is then emptied.
    ''' </summary>
    Private Sub ExcelImportForm2_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If Me.firstActivation Then
            Me.firstActivation = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SpreadsheetGear.Factory.GetWorkbook()
            Catch ex As Exception
                MessageBox.Show(ResourceStrings.a(566393629), ResourceStrings.a(566412730))
                Me.Dispose()
            Finally
                Me.Cursor = Cursors.Default
            End Try
            FileNameBox.Text = String.Empty
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ExcelImportForm2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form by disposing it.
        If e.KeyCode = Keys.Escape Then
            Me.Dispose()
        End If
    End Sub

    Private Sub SheetListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SheetListBox.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Loads the mapping for the double-clicked sheet, as moving forward from SheetPage does, and
    ''' focuses the grid.
    ''' </summary>
    Private Sub SheetListBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SheetListBox.DoubleClick
        If Me.LoadColumns(Me.workbookData) Then
            MappingGrid.Focus()
        End If
    End Sub

    Private Sub FileNameBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameBox.DoubleClick
        Me.BrowseButton_Click(sender, e)
    End Sub

    Private Sub BookNameBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles BookNameBox.GotFocus
        MyBase.SetProgramMessage(ResourceStrings.a(566368447))
    End Sub

    Private Sub BookNameBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles BookNameBox.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' Checks that a file name is present, readable and an Excel file. If so, it shows a message
    ''' and opens the file's folder through SpreadsheetHelper.OpenFileInFolder. For an unreadable
    ''' file, this handler adds no message of its own.
    ''' </summary>
    Private Sub CheckFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckFileButton.Click
        If FileNameBox.Text.Trim().Length = 0 Then
            MessageBox.Show(ResourceStrings.a(566393590))
            FileNameBox.Focus()
            Return
        End If
        Dim fileLength As Long
        If SpreadsheetHelper.TryGetFileLength(FileNameBox, fileLength) Then
            If Not SpreadsheetHelper.IsExcelFile(FileNameBox.Text.Trim()) Then
                MessageBox.Show(ResourceStrings.a(566394179))
                Return
            End If
            MessageBox.Show(ResourceStrings.a(566394132), ResourceStrings.a(566412730))
            SpreadsheetHelper.OpenFileInFolder(FileNameBox.Text.Trim())
        End If
    End Sub

    ''' <summary>
    ''' Keeps CheckFileButton enabled only while the box holds non-blank text.
    ''' </summary>
    Private Sub FileNameBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameBox.TextChanged
        If FileNameBox.Text.Trim().Length = 0 Then
            CheckFileButton.Enabled = False
        Else
            CheckFileButton.Enabled = True
        End If
    End Sub

    Private Sub RowValueBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles RowOneValueBox.GotFocus, RowTwoValueBox.GotFocus, RowThreeValueBox.GotFocus, RowFourValueBox.GotFocus, RowFiveValueBox.GotFocus
        MyBase.SetProgramMessage(ResourceStrings.a(566393955))
    End Sub

    Private Sub RowValueBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles RowOneValueBox.LostFocus, RowTwoValueBox.LostFocus, RowThreeValueBox.LostFocus, RowFourValueBox.LostFocus, RowFiveValueBox.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' Both F4 and a double click open ShowHelp for the box that raised the event.
    ''' </summary>
    Private Sub RowValueBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RowOneValueBox.KeyDown, RowTwoValueBox.KeyDown, RowThreeValueBox.KeyDown, RowFourValueBox.KeyDown, RowFiveValueBox.KeyDown
        If e.KeyCode = Keys.F4 Then
            Me.ShowHelp(sender)
        End If
    End Sub

    Private Sub RowValueBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles RowOneValueBox.DoubleClick, RowTwoValueBox.DoubleClick, RowThreeValueBox.DoubleClick, RowFourValueBox.DoubleClick, RowFiveValueBox.DoubleClick
        Me.ShowHelp(sender)
    End Sub

    ''' <summary>
    ''' Every non-control character is discarded, so these boxes change only through ShowHelp.
    ''' </summary>
    Private Sub RowValueBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles RowOneValueBox.KeyPress, RowTwoValueBox.KeyPress, RowThreeValueBox.KeyPress, RowFourValueBox.KeyPress, RowFiveValueBox.KeyPress
        If Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub KeyColumnBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles KeyColumnBox.TextChanged
        ' Any text change clears a property of the box, set late-bound.
        CallByName(sender, ResourceStrings.a(566405638), CallType.Let, String.Empty)
    End Sub

    Private Sub KeyColumnBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KeyColumnBox.KeyDown
        If e.KeyCode = Keys.F4 Then
            Me.ShowTemplateHelp()
        End If
    End Sub

    Private Sub KeyColumnBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles KeyColumnBox.DoubleClick
        Me.ShowTemplateHelp()
    End Sub

    ''' <summary>
    ''' Printable characters and Backspace are discarded, so the box is filled only through
    ''' ShowTemplateHelp. Backspace needs its own check because it is a control character.
    ''' </summary>
    Private Sub KeyColumnBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles KeyColumnBox.KeyPress
        If Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = ChrW(8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub KeyColumnBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles KeyColumnBox.GotFocus
        MyBase.SetProgramMessage(ResourceStrings.a(566394876))
    End Sub

    Private Sub KeyColumnBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles KeyColumnBox.LostFocus
        MyBase.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' Validation runs only when moving forward; any exception marks the page invalid and shows its
    ''' message.
    ''' </summary>
    Private Sub FilePage_PageValidating(ByVal sender As Object, ByVal e As WizardPageValidatingEventArgs) Handles FilePage.PageValidating
        Try
            If e.Direction = Direction.Forward Then
                Me.Cursor = Cursors.Default
                Me.ValidateFilePage()
            End If
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, ResourceStrings.a(566411687), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moving forward builds the mapping for the selected sheet; an error keeps the wizard on this
    ''' page.
    ''' </summary>
    Private Sub SheetPage_PageValidating(ByVal sender As Object, ByVal e As WizardPageValidatingEventArgs) Handles SheetPage.PageValidating
        Try
            If e.Direction = Direction.Forward AndAlso Me.LoadColumns(Me.workbookData) Then
                MappingGrid.Focus()
            End If
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, ResourceStrings.a(566411687), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Moving forward validates the mapping and, only if that passes, saves the book; AndAlso keeps
    ''' SaveBook from running after a failed validation.
    ''' </summary>
    Private Sub PreviewPage_PageValidating(ByVal sender As Object, ByVal e As WizardPageValidatingEventArgs) Handles PreviewPage.PageValidating
        Dim templateCode As Integer
        Try
            If e.Direction = Direction.Forward Then
                If Me.ValidateColumns() AndAlso Me.SaveBook(templateCode) >= 0 Then
                    ' A non-negative result opens the book form for the new template as virtual.
                    ' This includes the 0 returned after the user chose to continue past a
                    ' key-insert error. Once the book form closes, this wizard is disposed.
                    Dim bookForm As New xEBC100013(templateCode) With {.esVirtual = True}
                    bookForm.ShowDialog()
                    bookForm.Dispose()
                    Me.Dispose()
                Else
                    ' A False from ValidateColumns or a -1 from SaveBook keeps the page; those
                    ' paths have already shown their own messages.
                    e.Valid = False
                End If
            End If
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, ResourceStrings.a(566411687), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

End Class

Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL

Partial Class ExcelImportForm
#Region "Declaraciones de Objetos"
    ''' <summary>
    ''' DS_Result holds the workbook that CargarExcel loads, with one DataTable per worksheet, or a
    ''' single table for non-.XLS input. LoadFile_Structure uses SheetList.SelectedIndex as the
    ''' table index, so SheetList entries must be added in the same order as the tables.
    ''' </summary>
    Dim DS_Result As DataSet
    Dim CamposCombo() As Integer
    ''' <summary>
    ''' MenuTransferencias holds the column styles of MappingGrid, and each style's index equals its
    ''' grid column number. The menu-click and key handlers write into
    ''' MenuTransferencias(CurrentCell.ColumnNumber).TextBox, so that index rule must hold.
    ''' </summary>
    Dim MenuTransferencias() As Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' ReadImportList is a one-shot flag, so the workbook-library check in the Activated handler
    ''' runs only on the first activation.
    ''' </summary>
    Dim ReadImportList As Boolean = True
    ''' <summary>
    ''' Importar_CNF is the stored import configuration. Its IncludeColumn, ColumnName and
    ''' ColumnType arrays run parallel and are indexed by sheet column position. CargarArchivo
    ''' replaces it when an existing book is chosen, and ImportFile_SaveSettings_ColumnType writes
    ''' it back.
    ''' </summary>
    Dim Importar_CNF As New CLS_EXCEL_IMPORT_CNF
    Dim Importar_Lista As CLS_EXCEL_IMPORT_LIST
    ''' <summary>
    ''' saveState is True when the wizard works from a stored configuration and False for a new one;
    ''' CargarArchivo sets it. It decides sheet preselection, mapping prefill, whether MappingGroup
    ''' and the name box are locked, and which branch CargarLibroNuevo takes to create or reuse the
    ''' block.
    ''' </summary>
    Dim saveState As Boolean = True
    Dim Lista_Old As String()
    Dim DT_PreviewExcel As New DataTable
    ''' <summary>
    ''' LibroCodeBuscar takes the "Cursor" column of the row picked in SelectModel and is passed to
    ''' the CLS_EXCEL_IMPORT_CNF constructor in CargarArchivo.
    ''' </summary>
    Dim LibroCodeBuscar As Integer
    ''' <summary>
    ''' LibroCursor starts at 0. While it is 0, VerificarImportFile selects every preview row and
    ''' PreviewGrid_GotFocus clears the status text. Only the value 1 shows the preview hint.
    ''' </summary>
    Dim LibroCursor As Integer = 0

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Rutinas de Procedimientos"
    ''' <summary>
    ''' The file is loaded only when moving forward. Any exception from CargarArchivo sets e.Valid
    ''' to False, which keeps the wizard on this page, and shows the message instead.
    ''' </summary>
    Private Sub FilePage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles FilePage.PageValidating
        Try
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                CargarArchivo()
            End If
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, "Validación", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Moving forward builds the preview and the mapping grid from the selected sheet.
    ''' LoadFile_Structure either returns True or throws, and a throw keeps the user on the sheet
    ''' page.
    ''' </summary>
    Private Sub SheetPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles SheetPage.PageValidating
        Try
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                If LoadFile_Structure(DS_Result) Then
                    Me.MappingGrid.Focus()
                End If
            End If
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, "Validación", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' VerificarImportFile returns True or throws. Once it passes, a stored configuration fixes the
    ''' book name to the stored one and locks the box. A new configuration leaves the name editable
    ''' so the user can type it on the next page.
    ''' </summary>
    Private Sub MappingPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles MappingPage.PageValidating
        Try
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                If VerificarImportFile() Then
                    If saveState Then
                        ImportNameTextBox.Text = Importar_CNF.BookName
                        ImportNameTextBox.Enabled = False
                        ImportNameLabel.Enabled = False
                    Else
                        ImportNameLabel.Enabled = True
                        ImportNameTextBox.Enabled = True
                    End If
                End If
            End If

        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, "Validación", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' VerificarLibro rejects an empty or duplicate name by throwing, which fails the page.
    ''' CargarLibroNuevo catches and reports its own errors, so only failures from VerificarLibro
    ''' reach this Catch.
    ''' </summary>
    Private Sub OptionsPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles OptionsPage.PageValidating
        Try
            Me.Cursor = Cursors.WaitCursor
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                If VerificarLibro() Then
                    CargarLibroNuevo()
                End If
            End If

            ' The Return inside Try still runs the Finally block, so the cursor is always
            ' restored.
            Return
        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(ex.Message, "Validación", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region
#Region "Rutinas lógicas"
    'Carga el libro Excel para definición de datos
    Private Sub CargarExcel(ByRef DS_Result As DataSet, ByVal Archivo As String)
        ' CargarExcel fills SheetList with the source names and replaces the caller's DataSet,
        ' because DS_Result is ByRef. A .XLS file is opened with the workbook library and yields
        ' one table per sheet. Any other extension is read as delimited text through
        ' SpreadsheetHelper.ReadSheetTable, given the file name without extension and the folder,
        ' and it appears as a single entry named "CVS".
        Dim i, idx_cbx As Integer
        Dim Workbook As SpreadsheetGear.IWorkbook
        Dim m_excelSheets As SpreadsheetGear.ISheets
        Dim NumHojas As Integer
        Dim nome_hoja As String
        Dim LibroEncontrado As Boolean = False
        ' The list is cleared first so that repeated loads don't pile up entries; list index i
        ' must keep matching DS_Result.Tables(i).
        Me.SheetList.Items.Clear()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The extension is upper-cased, so "data.xls" gives ".XLS" and matches. "data.xlsx"
            ' gives ".XLSX", which does not match, so it goes to the text branch.
            If UCase(IO.Path.GetExtension(Archivo)) = ".XLS" Then
                Workbook = SpreadsheetGear.Factory.GetWorkbook(Archivo)
                m_excelSheets = Workbook.Sheets
                DS_Result = Workbook.GetDataSet(CType(7, SpreadsheetGear.Data.GetDataFlags))
                NumHojas = m_excelSheets.Count
                ReDim CamposCombo(NumHojas)
                For i = 1 To NumHojas
                    ' The loop is 1-based but the sheets collection is 0-based, hence i - 1. Names
                    ' are trimmed before they are listed, and the settings later store the list
                    ' text as WorkSheetName, so the comparison on the next import matches.
                    nome_hoja = m_excelSheets(i - 1).Name.Trim
                    idx_cbx = Me.SheetList.Items.Add(nome_hoja)
                    If saveState AndAlso nome_hoja = Importar_CNF.WorkSheetName Then
                        Me.SheetList.SelectedIndex = idx_cbx : LibroEncontrado = True
                    End If
                Next
            Else 'De lo contrario asumo que es CVS
                ' The single text source is listed as "CVS". The same literal is what gets stored
                ' as WorkSheetName, so a stored text configuration preselects it here.
                NumHojas = 1 : idx_cbx = Me.SheetList.Items.Add("CVS")
                If saveState AndAlso "CVS" = Importar_CNF.WorkSheetName Then
                    Me.SheetList.SelectedIndex = idx_cbx : LibroEncontrado = True
                End If
                DS_Result = New DataSet
                Dim DT_Result As DataTable
                Dim Method_Result As String = IO.Path.GetFileNameWithoutExtension(Archivo)
                Dim Ruta_Result As String = IO.Path.GetDirectoryName(Archivo)
                DT_Result = SpreadsheetHelper.ReadSheetTable(Method_Result, Ruta_Result)
                DS_Result.Tables.Add(DT_Result)
            End If
            ' For a new configuration, the first entry is always selected. For a stored one, the
            ' first entry is selected only if the saved sheet name was not found; a saved sheet
            ' that is absent from the new file falls back to index 0.
            If NumHojas > 0 Then
                If saveState = False Then
                    Me.SheetList.SelectedIndex = 0
                Else
                    If LibroEncontrado = False Then
                        Me.SheetList.SelectedIndex = 0
                    End If
                End If
            End If
            Me.Cursor = Cursors.Default
            Return
        Catch ex As Exception
            ' The original message is kept inside the wrapper, and FilePage_PageValidating shows
            ' it.
            Throw New Exception("Error al cargar el libro de excel: " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' LoadFile_Structure binds the selected sheet's table to PreviewGrid and builds a five-column
    ''' mapping table with one row per sheet column, so mapping row k describes sheet column k.
    ''' Other methods read the mapping columns by position: 1 is the include flag, 2 is the field
    ''' name and 3 is the data type.
    ''' </summary>
    Private Function LoadFile_Structure(ByRef DS_Result As DataSet) As Boolean
        Dim TotalColumnasExcel As Integer
        Dim i As Integer
        Dim Col As DataColumn
        Dim DT_Result As New DataTable
        Dim DT_Grid As New DataTable
        Dim row As DataRow
        Dim m_dataGridTableStyle As DataGridTableStyle
        Try
            ' The selected list index is used directly as the table index. CargarExcel always
            ' selects an entry whenever it adds one, so the index is valid after a load.
            Dim CurrentSheet As Integer = Me.SheetList.SelectedIndex
            Me.Cursor = Cursors.WaitCursor
            DT_Result = DS_Result.Tables(CurrentSheet)
            TotalColumnasExcel = DT_Result.Columns.Count
            ' The DataTable's own column names are overwritten with letters, so the preview shows
            ' letter headers. A three-column sheet becomes ColumnLetter(1) to ColumnLetter(3), and
            ' these letters are also the default field names below.
            For i = 1 To TotalColumnasExcel
                DT_Result.Columns(i - 1).ColumnName = SpreadsheetHelper.ColumnLetter(i)
            Next
            Me.PreviewGrid.DataSource = DT_Result.DefaultView
            Col = New DataColumn("#")
            Col.DataType = Type.GetType("System.String")
            Col.ReadOnly = True
            DT_Grid.Columns.Add(Col)
            Col = New DataColumn("Modificado")
            Col.DataType = Type.GetType("System.String")
            Col.ReadOnly = False
            DT_Grid.Columns.Add(Col)
            Col = New DataColumn("Nombre columna")
            Col.DataType = Type.GetType("System.String")
            Col.ReadOnly = False
            DT_Grid.Columns.Add(Col)
            Col = New DataColumn("Tipo de dato")
            Col.DataType = Type.GetType("System.String")
            Col.ReadOnly = False
            DT_Grid.Columns.Add(Col)
            Col = New DataColumn("Datos Columna Excel")
            Col.DataType = Type.GetType("System.String")
            Col.ReadOnly = False
            DT_Grid.Columns.Add(Col)
            DT_Grid.TableName = "Tabla Columnas"
            ' By default each sheet column is included ("Modificado"), typed "Texto" and named
            ' after its letter.
            For i = 1 To DT_Result.Columns.Count
                row = DT_Grid.NewRow()
                row("#") = SpreadsheetHelper.ColumnLetter(i)
                row("Nombre columna") = DT_Result.Columns(i - 1).ColumnName.Trim
                row("Tipo de dato") = "Texto"
                row("Modificado") = "Modificado"
                row("Datos Columna Excel") = String.Empty
                DT_Grid.Rows.Add(row)
            Next
            Dim CantidadColumnasImport As Integer
            ' The stored arrays are applied by position. Stored entries beyond the sheet's column
            ' count are skipped, and sheet columns beyond the stored length keep the defaults. An
            ' include value equal to ResourceStrings.a(566419867) means "Modificado"; any other
            ' value means "Sin Modificar".
            If saveState Then
                CantidadColumnasImport = Importar_CNF.IncludeColumn.Length
                For i = 1 To CantidadColumnasImport
                    If i <= DT_Result.Columns.Count Then
                        row = DT_Grid.Rows(i - 1)
                        If Importar_CNF.IncludeColumn(i - 1) = ResourceStrings.a(566419867) Then
                            row("Modificado") = "Modificado"
                        Else
                            row("Modificado") = "Sin Modificar"
                        End If
                        row("Nombre columna") = Importar_CNF.ColumnName(i - 1)
                        ' A stored type code is translated to its display value; this is the
                        ' inverse of the mapping in ImportFile_SaveSettings_ColumnType. A code
                        ' that matches no case leaves the default "Texto".
                        Select Case Importar_CNF.ColumnType(i - 1)
                            Case ResourceStrings.a(566383997)
                                row("Tipo de dato") = ResourceStrings.a(566421322)
                            Case ResourceStrings.a(566384509)
                                row("Tipo de dato") = "Texto"
                            Case ResourceStrings.a(566388622)
                                row("Tipo de dato") = ResourceStrings.a(566405685)
                            Case ResourceStrings.a(566414340)
                                row("Tipo de dato") = ResourceStrings.a(566421351)
                        End Select
                    End If
                Next
            End If
            ' Blocking new and deleted rows keeps the mapping row count equal to the sheet column
            ' count, which the positional arrays and ColumnTH depend on.
            DT_Grid.DefaultView.AllowNew = False
            DT_Grid.DefaultView.AllowDelete = False
            Me.MappingGrid.AllowSorting = False
            'Define la grilla de datos
            m_dataGridTableStyle = New DataGridTableStyle
            m_dataGridTableStyle.GridColumnStyles.Clear()
            ' The style's MappingName must equal the table name "Tabla Columnas", or the grid
            ' ignores the style when bound to the table's view.
            m_dataGridTableStyle.MappingName = DT_Grid.TableName.Trim
            m_dataGridTableStyle.AllowSorting = False
            Me.MappingGrid.TableStyles.Clear()
            Me.MappingGrid.TableStyles.Add(m_dataGridTableStyle)
            ' A stored configuration locks MappingGroup, so the saved mapping is used as loaded.
            If saveState Then
                Me.MappingGroup.Enabled = False
            Else
                Me.MappingGroup.Enabled = True
            End If
            m_dataGridTableStyle.GridColumnStyles.Clear()
            ' ReDim takes an upper bound, so this gives Columns.Count + 1 slots. Slots 0 to 4 are
            ' filled below.
            ReDim MenuTransferencias(DT_Grid.Columns.Count)
            ' Define la propiedad de cada columna
            For i = 0 To DT_Grid.Columns.Count - 1
                If i = 0 Then
                    MenuTransferencias(i) = New DataGridTextBoxColumn
                    MenuTransferencias(i).HeaderText = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).MappingName = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).NullText = String.Empty
                    MenuTransferencias(i).ReadOnly = True
                    MenuTransferencias(i).Width = 70
                    MenuTransferencias(i).TextBox.MaxLength = 4
                    m_dataGridTableStyle.GridColumnStyles.Add(MenuTransferencias(i))
                End If
                If i = 1 Then
                    MenuTransferencias(i) = New DataGridTextBoxColumn
                    MenuTransferencias(i).HeaderText = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).MappingName = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).NullText = String.Empty
                    MenuTransferencias(i).ReadOnly = True
                    MenuTransferencias(i).Width = 100
                    MenuTransferencias(i).TextBox.MaxLength = 20
                    MenuTransferencias(i).TextBox.ContextMenu = Me.TextContextMenu
                    m_dataGridTableStyle.GridColumnStyles.Add(MenuTransferencias(i))
                    ' Keys I, N and Space on the include column are turned into include values by
                    ' MenuTransferencias_KeyDown.
                    AddHandler MenuTransferencias(i).TextBox.KeyDown, AddressOf MenuTransferencias_KeyDown
                    AddHandler MenuTransferencias(i).TextBox.Leave, AddressOf onEditTextDataGridTransfer_Leave_Type
                End If
                If i = 2 Then
                    MenuTransferencias(i) = New DataGridTextBoxColumn
                    MenuTransferencias(i).HeaderText = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).MappingName = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).NullText = String.Empty
                    MenuTransferencias(i).Width = 200
                    MenuTransferencias(i).TextBox.MaxLength = 50
                    m_dataGridTableStyle.GridColumnStyles.Add(MenuTransferencias(i))
                End If
                If i = 3 Then
                    MenuTransferencias(i) = New DataGridTextBoxColumn
                    MenuTransferencias(i).HeaderText = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).MappingName = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).NullText = String.Empty
                    MenuTransferencias(i).ReadOnly = True
                    MenuTransferencias(i).Width = 100
                    MenuTransferencias(i).TextBox.MaxLength = 20
                    MenuTransferencias(i).TextBox.ContextMenu = Me.ValueContextMenu
                    m_dataGridTableStyle.GridColumnStyles.Add(MenuTransferencias(i))
                    ' The type column uses a separate key handler, so the same key (N) sets a type
                    ' value here instead of an include value.
                    AddHandler MenuTransferencias(i).TextBox.KeyDown, AddressOf MenuTransferencias_KeyDown_Type
                    AddHandler MenuTransferencias(i).TextBox.Leave, AddressOf onEditTextDataGridTransfer_Leave_Type
                End If
                If i = 4 Then
                    MenuTransferencias(i) = New DataGridTextBoxColumn
                    MenuTransferencias(i).HeaderText = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).MappingName = DT_Grid.Columns(i).ColumnName
                    MenuTransferencias(i).NullText = String.Empty
                    MenuTransferencias(i).ReadOnly = True
                    MenuTransferencias(i).Width = 100
                    MenuTransferencias(i).TextBox.MaxLength = 20
                    m_dataGridTableStyle.GridColumnStyles.Add(MenuTransferencias(i))
                End If
            Next
            ' The grid is bound after the styles are added, so the styled layout applies when it
            ' first displays.
            Me.MappingGrid.DataSource = DT_Grid.DefaultView
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Throw New Exception("No es posible leer datos " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Space on the type column cycles through the values: "Texto" goes to
    ''' ResourceStrings.a(566405685), then to a(566421351), then to a(566421322), and back to
    ''' "Texto"; four presses return to the start. Any other current value gives a(566388350). The
    ''' value is read from the grid's current cell, not from the G1 argument.
    ''' </summary>
    Private Function CopiarLineas(ByVal G1 As DataGridCell) As String
        Dim CaptureText As String = Me.MappingGrid.Item(Me.MappingGrid.CurrentRowIndex, Me.MappingGrid.CurrentCell.ColumnNumber).ToString
        Select Case CaptureText
            Case "Texto"
                Return ResourceStrings.a(566405685)
            Case ResourceStrings.a(566405685)
                Return ResourceStrings.a(566421351)
            Case ResourceStrings.a(566421322)
                Return "Texto"
            Case ResourceStrings.a(566421351)
                Return ResourceStrings.a(566421322)
            Case Else
                Return ResourceStrings.a(566388350)
        End Select
    End Function

    ''' <summary>
    ''' Space on the include column toggles between "Modificado" and "Sin Modificar". Any other
    ''' current text becomes empty.
    ''' </summary>
    Private Function CopiarLineasText(ByVal G1 As DataGridCell) As String

        Dim CaptureText As String = Me.MappingGrid.Item(Me.MappingGrid.CurrentRowIndex, Me.MappingGrid.CurrentCell.ColumnNumber).ToString
        Select Case CaptureText

            Case "Modificado"
                Return "Sin Modificar"
            Case "Sin Modificar"
                Return "Modificado"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' VerificarImportFile checks every included mapping row and normalises it. The name is
    ''' trimmed, spaces become underscores, and the result is written back to the grid, so later
    ''' steps use it; "Precio unidad " becomes "Precio_unidad". When a name is empty, reserved or
    ''' not an identifier, the grid cursor moves to that row before the exception is thrown.
    ''' </summary>
    Private Function VerificarImportFile() As Boolean

        Dim i As Integer
        Dim Col As String
        Dim Total_Columnas As Integer = 0
        Dim ColumnText As String = String.Empty
        Dim includedRows As New System.Collections.Generic.List(Of Integer)

        Try
            Me.Cursor = Cursors.WaitCursor
            ' DataSource is late-bound here; its Count is the number of mapping rows, which is one
            ' per sheet column.
            For i = 1 To CInt(Me.MappingGrid.DataSource.Count)
                If CStr(Me.MappingGrid.Item(i - 1, 1)) = "Modificado" Then
                    Total_Columnas = Total_Columnas + 1
                    includedRows.Add(i - 1)
                    Col = Me.MappingGrid.Item(i - 1, 2).ToString.Trim
                    Col = Col.Replace(" "c, "_"c)
                    Me.MappingGrid.Item(i - 1, 2) = Col
                    If Col.Trim.Length = 0 Then
                        Me.MappingGrid.CurrentRowIndex = i - 1
                        Throw New Exception("Debe definir un nombre para cada columna definida")
                    Else
                        If ModFunciones.isReservedName(Col.Trim) Then
                            Me.MappingGrid.CurrentRowIndex = i - 1
                            Throw New Exception("El nombre de columna '" & Col.Trim & "' esta definido como reservado para el sistema, definir otro")
                        ElseIf Not ExcelImportForm2.IsIdentifierName(Col.Trim) Then
                            Me.MappingGrid.CurrentRowIndex = i - 1
                            Throw New Exception("El nombre de columna '" & Col.Trim & "' contiene caracteres no permitidos, use solo letras, números y '_'")
                        Else
                            ' includedRows records the grid row of each accepted name in order, so
                            ' a clashing name found in the next step can move the cursor back to
                            ' its row.
                            ColumnText = ColumnText & Col.Trim & ResourceStrings.a(566418609)
                        End If
                    End If
                End If
            Next
            If Total_Columnas < 1 Then
                Throw New Exception("Se debe definir al menos una columna con datos")
            Else
                ' The joined names are split on ',' and each pair of pieces is compared without
                ' regard to case, so "Total" and "TOTAL" count as the same name.
                Dim coma() As String = ColumnText.Split(","c)
                For i = 1 To coma.Length - 1
                    For NextIndex As Integer = i + 1 To coma.Length - 1
                        If coma(i - 1).ToUpper = coma(NextIndex - 1).ToUpper Then
                            Me.MappingGrid.CurrentRowIndex = includedRows(i - 1)
                            Throw New Exception("El nombre de columna '" & coma(i - 1) & "' esta definido más de una vez, verificar")
                        End If
                    Next
                Next
            End If
            Dim FindNewAuto As Boolean = False
            For i = 1 To CInt(Me.PreviewGrid.DataSource.Count)
                If Me.PreviewGrid.IsSelected(i - 1) Then : FindNewAuto = True : Exit For : End If
            Next
            ' If no preview row is selected, or LibroCursor is still 0, every preview row is
            ' selected. By default, therefore, the whole sheet is imported.
            If Not FindNewAuto Or Me.LibroCursor = 0 Then
                For i = 1 To CInt(Me.PreviewGrid.DataSource.Count)
                    Me.PreviewGrid.Select(i - 1)
                Next
            End If
            ' The result of SpreadsheetHelper.ValidateGridRows decides whether the page can
            ' proceed; False becomes an exception.
            Dim ListToSelect As Boolean = SpreadsheetHelper.ValidateGridRows(Me.PreviewGrid, Me.MappingGrid)
            If Not ListToSelect Then
                Throw New Exception("Debe seleccionar al menos un libro a cargar con el libro excel")
            End If
            Return ListToSelect
        Catch ex As Exception
            ' Every failure is rethrown with this prefix, and MappingPage_PageValidating shows it
            ' and keeps the page.
            Throw New Exception("Error en configuración de datos " & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' CargarLibroNuevo creates or reuses the target block and works out which sheet columns to
    ''' import and their types. It then turns each selected preview row into an SQL statement and
    ''' runs the statements in batches. Afterwards it stores the mapping, optionally attaches the
    ''' source file, and closes the form.
    ''' </summary>
    Private Sub CargarLibroNuevo()
        Dim A As Integer
        Dim idBloq_New As Integer
        Dim Ref_Column As Integer = 0
        Dim i_Letra As Integer
        Dim dato_type As String = String.Empty
        Dim Lista_Blq As String = String.Empty
        Dim ID_Plantilla As Integer
        Dim ColumnType() As String = Nothing
        Dim i As Integer
        Dim ColumnTH() As Integer = Nothing
        Dim Inicio_RG As Integer
        Dim DateError As Boolean
        Dim TextDate As String
        Dim msg_Bloq As String
        Dim PosIni As Integer
        Dim PosLast As Integer
        Dim NewTemplate As New CLS_PLANTILLA
        Dim sc As String = String.Empty
        Dim vlr_maximum As Integer
        Dim Flag_Cnf As Integer = 500
        Dim Cambiar_Plantilla As Integer = 0
        Dim valuecheck As String = String.Empty
        Dim Saved_Values_Query As String = String.Empty
        Dim TextValue As String
        Dim NumeroValue As Double
        Dim FechaValue As DateTime
        Dim FechaAño As String
        Dim FechaDia As String
        Dim FechaMes As String
        Dim NombreCampo As String
        Dim CountTH As Integer
        Dim TotalFilas As Integer
        Dim bloqueNew As New CLS_BLOQUE

        Try
            If Me.ImportNameTextBox.Text.Trim.Length = 0 Then Throw New Exception("Favor definir nombre para el libro")

            ' The indexes of the selected preview rows are collected, and those rows are then
            ' selected again.
            For A = 1 To CInt(Me.PreviewGrid.DataSource.Count)
                If Me.PreviewGrid.IsSelected(A - 1) Then
                    Saved_Values_Query = Saved_Values_Query & CStr(A - 1) & ResourceStrings.a(566418609)
                End If
            Next

            Dim Fill_Array() As String = Saved_Values_Query.Split(","c)
            For A = 1 To Fill_Array.Length - 1
                Me.PreviewGrid.Select(CInt(Fill_Array(A - 1)))
            Next
            Me.Cursor = Cursors.WaitCursor
            ' New configuration: a template is inserted with the book name as its description, and
            ' a non-positive id aborts. ImportFile_Define_Data then creates the block, its fields
            ' and tables, and fills ColumnTH, ColumnType, CountTH and valuecheck. It shows its own
            ' message on failure, so a non-positive id just leaves the method.
            If Me.saveState = False Then
                NewTemplate.DESC_DOC = Me.ImportNameTextBox.Text.Trim
                ID_Plantilla = NewTemplate.insert()
                If ID_Plantilla <= 0 Then : Throw New Exception("no ha sido posible ingresar nueva información para la definición de datos en importación Excel") : End If
                idBloq_New = ImportFile_Define_Data(bloqueNew, ID_Plantilla, CountTH, TotalFilas, ColumnTH, valuecheck, ColumnType)
                If idBloq_New <= 0 Then Exit Sub
            Else
                ID_Plantilla = Importar_CNF.templateCode
                If NewTemplateRadio.Checked Then
                    idBloq_New = ImportFile_Define_Data(bloqueNew, ID_Plantilla, CountTH, TotalFilas, ColumnTH, valuecheck, ColumnType)
                    If idBloq_New <= 0 Then Exit Sub
                Else
                    idBloq_New = Importar_CNF.bookCode
                End If
                ' In this branch the column list always comes from the stored ColumnCode, even
                ' when a new block was just created.
                CountTH = Importar_CNF.ColumnCode.Length()
                ColumnTH = Importar_CNF.ColumnCode
                ReDim ColumnType(ColumnTH.Length - 1)
                Ref_Column = 0
                ' ColumnType is rebuilt in the order of the included stored entries, translating
                ' stored codes into display types. Ref_Column counts only included entries, so
                ' ColumnType(k) pairs with ColumnTH(k) because the saved ColumnCode lists the
                ' included columns in the same order.
                For A = 0 To Importar_CNF.ColumnType.Length - 1
                    If Importar_CNF.IncludeColumn(A) = ResourceStrings.a(566419867) Then
                        If Importar_CNF.ColumnType(A) = ResourceStrings.a(566384509) Then
                            ColumnType(Ref_Column) = "Texto"
                        End If
                        If Importar_CNF.ColumnType(A) = ResourceStrings.a(566388622) Then
                            ColumnType(Ref_Column) = ResourceStrings.a(566405685)
                        End If
                        If Importar_CNF.ColumnType(A) = ResourceStrings.a(566383997) Then
                            ColumnType(Ref_Column) = ResourceStrings.a(566421322)
                        End If
                        If Importar_CNF.ColumnType(A) = ResourceStrings.a(566414340) Then
                            ColumnType(Ref_Column) = ResourceStrings.a(566421351)
                        End If
                        Ref_Column += 1
                    End If
                Next
                ' valuecheck is rebuilt from the names now in the grid, each one preceded by the
                ' ResourceStrings.a(566418609) value, to form the field list of the row
                ' statements.
                valuecheck = String.Empty
                For A = 1 To CInt(Me.MappingGrid.DataSource.Count)
                    If MappingGrid.Item(A - 1, 1).ToString.Trim = "Modificado" Then
                        NombreCampo = Me.MappingGrid.Item(A - 1, 2).ToString.Trim()
                        valuecheck = valuecheck & ResourceStrings.a(566418609) & NombreCampo
                    End If
                Next
                ' Overwrite removes this block's existing CS_TCA_ENHEAD rows before the new rows
                ' are inserted.
                If Me.OverwriteCheckBox.Checked Then
                    Dim StrSQl As String = "Delete From CS_TCA_ENHEAD Where COD_GRP_CAMPO='" & CStr(idBloq_New) & "' "
                    Me.SetProgramMessage("Depurando campos para importar...")
                    i = SqlHelper.ExecuteNonQuery(StrSQl, CONFIG.SystemConnectionString)
                    Me.SetProgramMessage(String.Empty)
                End If
            End If
            ' The batch size depends on the preview row count: 80 rows give 2, 250 rows give 100,
            ' and 5000 rows give 500.
            Flag_Cnf = CountInserSQL_Bloq(CInt(Me.PreviewGrid.DataSource.Count))

            Inicio_RG = 1
            ' sc is the fixed prefix of each row statement, built from the block id, the field
            ' list and the user's initials. The row's values and the ResourceStrings.a(566400563)
            ' terminator are appended to it.
            sc = ResourceStrings.a(566391859) & CStr(idBloq_New) & ResourceStrings.a(566392011) & valuecheck & ResourceStrings.a(566380066) & CStr(idBloq_New) & ResourceStrings.a(566391978) & Global.AppContext.UserProfile.Iniciales & ResourceStrings.a(566420309) & Global.AppContext.UserProfile.Iniciales & ResourceStrings.a(566392645)
            Lista_Blq = String.Empty
            ' The first progress range ends at the smaller of Inicio_RG + Flag_Cnf - 1 and the row
            ' count; 250 rows with batch size 100 show 1 to 100.
            msg_Bloq = ResourceStrings.a(566392661) & CStr(Inicio_RG) & ResourceStrings.a(566392689) & IIf(Inicio_RG + Flag_Cnf - 1 < Me.PreviewGrid.DataSource.Count, Inicio_RG + Flag_Cnf - 1, Me.PreviewGrid.DataSource.Count)
            Me.SetProgramMessage(msg_Bloq)
            For A = 1 To CInt(Me.PreviewGrid.DataSource.Count)
                ' DoEvents lets the form repaint and show progress messages during a long loop.
                System.Windows.Forms.Application.DoEvents()
                If Me.PreviewGrid.IsSelected(A - 1) Then
                    dato_type = String.Empty
                    ' For each mapped column k, the preview cell in sheet column ColumnTH(k) is
                    ' read, trimmed and escaped. It is then appended according to its type: text
                    ' types are wrapped in a(566420302) and a(566418786); a numeric value is
                    ' appended as CStr(CDbl) after the separator; a non-numeric value in a numeric
                    ' column is appended as a(566392702).
                    For i_Letra = 1 To CountTH
                        If ColumnType(i_Letra - 1) = "Texto" Or ColumnType(i_Letra - 1) = ResourceStrings.a(566405685) Then
                            dato_type = dato_type & ResourceStrings.a(566420302) & SpreadsheetHelper.EscapeQuotes(Me.PreviewGrid.Item(A - 1, ColumnTH(i_Letra - 1)).ToString.Trim) & ResourceStrings.a(566418786)
                        End If
                        If ColumnType(i_Letra - 1) = ResourceStrings.a(566421322) Then
                            TextValue = SpreadsheetHelper.EscapeQuotes(Me.PreviewGrid.Item(A - 1, ColumnTH(i_Letra - 1)).ToString.Trim)
                            If IsNumeric(TextValue) Then
                                NumeroValue = CDbl(TextValue)
                                dato_type &= ResourceStrings.a(566418609) & CStr(NumeroValue)
                            Else
                                dato_type &= ResourceStrings.a(566392702)
                            End If
                        End If
                        If ColumnType(i_Letra - 1) = ResourceStrings.a(566421351) Then
                            DateError = False
                            TextDate = SpreadsheetHelper.EscapeQuotes(Me.PreviewGrid.Item(A - 1, ColumnTH(i_Letra - 1)).ToString.Trim)
                            ' A date is split on the ResourceStrings.a(566421489) separator as
                            ' month, then day, then year. With separators at positions 3 and 6
                            ' (1-based), the month is characters 1–2, the day is characters 4–5,
                            ' and the year is everything from character 7.
                            If TextDate.Length > 0 Then
                                PosIni = InStr(TextDate, ResourceStrings.a(566421489))
                                If PosIni <= 0 Then
                                    DateError = True
                                Else
                                    FechaMes = TextDate.Substring(0, PosIni - 1)
                                    PosLast = InStr(PosIni + 1, TextDate, ResourceStrings.a(566421489))
                                    If PosLast <= 0 Then
                                        DateError = True
                                    Else
                                        FechaDia = TextDate.Substring(PosIni, PosLast - PosIni - 1)
                                        FechaAño = TextDate.Substring(PosLast)
                                        If Not IsNumeric(FechaAño) Then DateError = True
                                        If Not IsNumeric(FechaMes) Then DateError = True
                                        If Not IsNumeric(FechaDia) Then DateError = True
                                        ' The Date constructor rejects impossible values such as
                                        ' month 13 or day 32, and that marks the value as invalid
                                        ' instead of ending the import.
                                        Try
                                            FechaValue = New Date(CInt(FechaAño), CInt(FechaMes), CInt(FechaDia))
                                        Catch
                                            DateError = True
                                        End Try
                                        If IsNothing(FechaValue) Then DateError = True
                                    End If
                                End If
                                ' A valid date is formatted with the ResourceStrings.a(566392581)
                                ' pattern and wrapped like text. A missing separator, non-numeric
                                ' parts, an impossible date or an empty cell all append
                                ' a(566392596) instead.
                                If Not DateError Then
                                    dato_type = dato_type & ResourceStrings.a(566420302) & Format(FechaValue, ResourceStrings.a(566392581)) & ResourceStrings.a(566418786)
                                Else
                                    dato_type &= ResourceStrings.a(566392596)
                                End If
                            Else
                                dato_type &= ResourceStrings.a(566392596)
                            End If
                        End If
                    Next

                    ' Each selected row adds one complete statement to the pending batch.
                    Lista_Blq = Lista_Blq & sc & dato_type & ResourceStrings.a(566400563)
                    ' A flushes when it is a multiple of the batch size, and A counts every
                    ' preview row, selected or not. With a batch size of 100, the batch runs after
                    ' rows 100 and 200, and whatever remains runs after the loop.
                    If (A Mod Flag_Cnf) = 0 Then
                        vlr_maximum = A
                        msg_Bloq = ResourceStrings.a(566392608) & CStr(Inicio_RG) & ResourceStrings.a(566392689) & CStr(vlr_maximum)
                        Me.SetProgramMessage(msg_Bloq)
                        i = SqlHelper.ExecuteNonQuery(Lista_Blq, CONFIG.SystemConnectionString)
                        Lista_Blq = String.Empty
                        Inicio_RG = A + 1
                        msg_Bloq = ResourceStrings.a(566392661) & CStr(Inicio_RG) & ResourceStrings.a(566392689) & IIf(Inicio_RG + Flag_Cnf - 1 < Me.PreviewGrid.DataSource.Count, Inicio_RG + Flag_Cnf - 1, Me.PreviewGrid.DataSource.Count)
                        Me.SetProgramMessage(msg_Bloq)
                    End If
                End If
            Next

            ' Rows left after the last full batch are run here.
            If Lista_Blq.Length > 0 Then
                vlr_maximum = CInt(Me.PreviewGrid.DataSource.Count)
                i = SqlHelper.ExecuteNonQuery(Lista_Blq, CONFIG.SystemConnectionString)
            End If

            Me.SetProgramMessage(ResourceStrings.a(566364486))

            ' After all rows, one more statement runs, built from the block id and the total
            ' preview row count.
            Lista_Blq = ResourceStrings.a(566364517) & CStr(idBloq_New) & ResourceStrings.a(566380282) & Me.PreviewGrid.DataSource.Count & ResourceStrings.a(566380223) & idBloq_New & ResourceStrings.a(566420488)
            i = SqlHelper.ExecuteNonQuery(Lista_Blq, CONFIG.SystemConnectionString)
            Me.SetProgramMessage(String.Empty)

            ' Only when a new block was created (a new configuration, or a stored one with
            ' NewTemplateRadio checked) does a statement run that ties the block id to the
            ' template id.
            If Not Me.saveState Or (Me.saveState And Me.NewTemplateRadio.Checked) Then

                Lista_Blq = ResourceStrings.a(566364464) & CStr(idBloq_New) & ResourceStrings.a(566418609) & CStr(ID_Plantilla) & ResourceStrings.a(566364665) & CStr(idBloq_New) & ResourceStrings.a(566364555) & CStr(idBloq_New) & ResourceStrings.a(566420343)
                i = SqlHelper.ExecuteNonQuery(Lista_Blq, CONFIG.SystemConnectionString)

            End If
            'Save file into the system.
            i = 1
            ' When HeaderCheckBox is checked, the whole source file is read into memory and saved
            ' as an attachment keyed by the block id. CargarArchivo unchecks and disables this box
            ' for files larger than 3,000,000 bytes, which keeps the Integer byte count small.
            If Me.HeaderCheckBox.Checked Then
                Dim File_Info As New FileInfo(Me.FileNameTextBox.Text)

                Dim obj_attach As New CLS_FileAttachInfo()
                obj_attach.ProgramSec = ResourceStrings.a(566364235)
                obj_attach.IdSec = idBloq_New

                Using Archivo As New FileStream(File_Info.FullName, FileMode.Open, FileAccess.Read)

                obj_attach.FileName = Me.FileNameTextBox.Text
                obj_attach.ContentType = File_Info.Extension
                obj_attach.IdSec = idBloq_New
                obj_attach.ProgramSec = ResourceStrings.a(566364235)
                obj_attach.AttachDate = Now
                Dim ArchivoBits(CInt(File_Info.Length) - 1) As Byte
                Archivo.Read(ArchivoBits, 0, CInt(Archivo.Length))
                obj_attach.FileData = ArchivoBits
                End Using
                Dim businessAttach As New CLS_FileAttach()
                businessAttach.Save(obj_attach)

            End If
            i = 0
            If Not Me.saveState Then
                If i = 0 Then
                    If Cambiar_Plantilla <> 0 Then
                        If MessageBox.Show(ResourceStrings.a(566364249), ResourceStrings.a(566412730), MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.Cancel Then
                            SpreadsheetHelper.ApplyRangeUpdate(idBloq_New, ID_Plantilla, True)
                            Me.Dispose() : Exit Sub
                        End If
                    End If
                    ' The settings are saved after the rows are inserted, so the stored
                    ' configuration records the final block id, template id and column list.
                    ImportFile_SaveSettings_ColumnType(idBloq_New, ID_Plantilla, ColumnTH)
                    MessageBox.Show(ResourceStrings.a(566364343) & Me.ImportNameTextBox.Text.Trim & ResourceStrings.a(566364994) & CStr(idBloq_New) & ResourceStrings.a(566416489), ResourceStrings.a(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Dispose()
                End If
            Else

                If i = 0 Then
                    If Cambiar_Plantilla <> 0 Then
                        MessageBox.Show(ResourceStrings.a(566365034), ResourceStrings.a(566412730))
                        ImportFile_SaveSettings_ColumnType(idBloq_New, ID_Plantilla, ColumnTH)
                        Me.Dispose() : Exit Sub
                    End If
                    ' Stored configuration: the settings are saved again, a confirmation is shown
                    ' and the form closes.
                    ImportFile_SaveSettings_ColumnType(idBloq_New, ID_Plantilla, ColumnTH)
                    MessageBox.Show(ResourceStrings.a(566364343) & Me.ImportNameTextBox.Text.Trim & ResourceStrings.a(566362781), ResourceStrings.a(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Dispose()
                End If
            End If
            Return
        Catch ex As Exception
            ' Errors here are shown and not rethrown, so OptionsPage_PageValidating keeps the page
            ' valid even after a failed import.
            MessageBox.Show(ResourceStrings.a(566365063) & ex.Message)
            Return
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' ImportFile_SaveSettings_ColumnType copies the whole mapping grid into Importar_CNF and saves
    ''' it. There is one array entry per sheet column, included or not, in the positional form that
    ''' LoadFile_Structure reads back.
    ''' </summary>
    Private Sub ImportFile_SaveSettings_ColumnType(ByVal idBloq As Integer, ByVal ID_Plantilla As Integer, ByVal ColumnTH() As Integer)
        Dim i As Integer
        Dim Tipos() As String
        Dim Incluir() As String
        Dim TipoDato As String
        Dim Nombres() As String
        Try
            ReDim Incluir(Me.MappingGrid.DataSource.Count - 1)
            ReDim Nombres(Me.MappingGrid.DataSource.Count - 1)
            ReDim Tipos(Me.MappingGrid.DataSource.Count - 1)
            Importar_CNF.BookName = Me.ImportNameTextBox.Text.Trim
            Importar_CNF.bookCode = idBloq
            Importar_CNF.templateCode = ID_Plantilla
            Importar_CNF.lastFileImported = Me.FileNameTextBox.Text.Trim
            Importar_CNF.lastImportDate = Now
            ' The sheet name is stored as the SheetList text ("CVS" for text files), which is what
            ' CargarExcel compares against on the next load.
            Importar_CNF.WorkSheetName = Me.SheetList.Items(Me.SheetList.SelectedIndex).ToString
            Importar_CNF.ColumnCode = ColumnTH
            For i = 1 To CInt(Me.MappingGrid.DataSource.Count)
                If Me.MappingGrid.Item(i - 1, 1).ToString = "Modificado" Then
                    Incluir(i - 1) = ResourceStrings.a(566419867)
                Else
                    Incluir(i - 1) = ResourceStrings.a(566383997)
                End If
                Nombres(i - 1) = Me.MappingGrid.Item(i - 1, 2).ToString.Trim
                TipoDato = Me.MappingGrid.Item(i - 1, 3).ToString
                ' Display types are turned into stored codes, the reverse of the mapping in
                ' LoadFile_Structure. Any value not listed, including a(566421351), becomes
                ' a(566414340), which the load maps back to a(566421351).
                Select Case TipoDato
                    Case ResourceStrings.a(566405685)
                        Tipos(i - 1) = ResourceStrings.a(566388622)
                    Case ResourceStrings.a(566421322)
                        Tipos(i - 1) = ResourceStrings.a(566383997)
                    Case "Texto"
                        Tipos(i - 1) = ResourceStrings.a(566384509)
                    Case Else
                        Tipos(i - 1) = ResourceStrings.a(566414340)
                End Select
            Next
            Importar_CNF.ColumnName = Nombres
            Importar_CNF.ColumnType = Tipos
            Importar_CNF.IncludeColumn = Incluir
            Importar_CNF.saveConf()
        Catch ex As Exception
            Throw New Exception(ResourceStrings.a(566365089) & ex.Message & ResourceStrings.a(566419310) & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' CountInserSQL_Bloq picks the batch size from the row count: 99 rows give 2, 100 to 999 rows
    ''' give 100, and 1000 or more give 500.
    ''' </summary>
    Private Function CountInserSQL_Bloq(ByVal Record_Source As Integer) As Integer
        Dim Flag_input_Cnf As Integer
        If Record_Source < 100 Then
            Flag_input_Cnf = 2
        ElseIf Record_Source < 1000 Then
            Flag_input_Cnf = 100
        Else
            Flag_input_Cnf = 500
        End If
        Return Flag_input_Cnf
    End Function

    ''' <summary>
    ''' CargarArchivo validates the chosen file in order: the name is not empty, its length can be
    ''' read, and SpreadsheetHelper.IsExcelFile accepts it. It then decides between a new and a
    ''' stored configuration, and only then loads the workbook, so saveState is already set when
    ''' CargarExcel preselects a sheet.
    ''' </summary>
    Private Sub CargarArchivo()
        Dim Tamano As Long
        Try
            If Me.FileNameTextBox.Text.Trim.Length = 0 Then
                Throw New Exception(ResourceStrings.a(566364737))
            End If
            If Not SpreadsheetHelper.TryGetFileLength(Me.FileNameTextBox, Tamano) Then
                Throw New Exception("No se puede leer el archivo " & Me.FileNameTextBox.Text.Trim & ".")
            End If
            If Not SpreadsheetHelper.IsExcelFile(Me.FileNameTextBox.Text.Trim) Then
                Throw New Exception(ResourceStrings.a(566387962))
            End If
            ' Files over 3,000,000 bytes cannot be attached, so the attach option is cleared and
            ' locked for them.
            If Tamano > 3000000L Then
                Me.HeaderCheckBox.Checked = False
                Me.HeaderCheckBox.Enabled = False
            Else
                Me.HeaderCheckBox.Enabled = True
            End If
            ' In existing-book mode, two properties are read from the box's Tag by late binding,
            ' using names held in ResourceStrings. A result of 0 clears the box and rejects the
            ' page.
            If Me.FilePathTextBox.Enabled AndAlso CallByName(CallByName(Me.FilePathTextBox.Tag, ResourceStrings.a(566395579), CallType.Get), ResourceStrings.a(566364699), CallType.Get) = 0 Then
                Me.FilePathTextBox.Text = String.Empty
                Throw New Exception(ResourceStrings.a(566364710))
            End If
            If Me.NewTemplateRadio.Checked Then
                Me.saveState = False
                Me.ImportNameTextBox.Text = String.Empty
                CargarExcel(DS_Result, Me.FileNameTextBox.Text.Trim)
                Me.SheetList.Focus()
            Else
                ' The Tag holds the template id that SelectModel stored, so CInt turns it back
                ' into a number for the configuration lookup.
                Importar_CNF = New CLS_EXCEL_IMPORT_CNF(CInt(Me.FilePathTextBox.Tag), Me.LibroCodeBuscar, Me.FilePathTextBox.Text.Trim)
                Me.saveState = True
            End If
            ' CargarExcel runs after saveState is settled, because it uses saveState to choose
            ' which sheet to preselect.
            CargarExcel(DS_Result, Me.FileNameTextBox.Text.Trim)
            Me.SheetList.Focus()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ImportFile_Define_Data inserts a block under the template and one field per included mapping
    ''' row. It then builds and runs the statements that create the block's tables, and returns the
    ''' block id through the function result. It returns the column positions, display types, field
    ''' list and counts through its ByRef arguments, or -1 after showing a message on failure.
    ''' </summary>
    Private Function ImportFile_Define_Data(ByRef bloqueNew As CLS_BLOQUE, ByVal ID_Plantilla As Integer, ByRef CountTH As Integer, ByRef TotalFilas As Integer, ByRef ColumnTH() As Integer, ByRef valuecheck As String, ByRef ColumnType() As String) As Integer
        Dim idx As Integer = 0
        Dim i As Integer
        Dim ControlCampo As CLS_ControlBase
        Dim strsql As String
        Dim TipoCampo As String
        Dim idBloq As Integer
        Dim NombreCampo As String
        Dim PosX As Integer
        Dim PosY As Integer
        Dim nueva_Fila = 5
        Dim nueva_col = 5
        Dim th_w = 20
        Dim td_w = 240
        Dim cont_Fila = 0
        Dim cont_Col = 0
        Dim base = 10
        Dim Codigo_letra As String = String.Empty
        Dim i_Letra As Integer = 0
        Dim width = 112
        Dim dato_type As String = String.Empty
        Try
            bloqueNew.CVE_DOC = ID_Plantilla
            bloqueNew.DES_BLOQ = Me.ImportNameTextBox.Text.Trim
            bloqueNew.EXCEL = True
            idBloq = bloqueNew.insert()
            If idBloq <= 0 Then
                MessageBox.Show(ResourceStrings.a(566364804), ResourceStrings.a(566412730))
                Return idBloq
            End If
            ' Fields are laid out in columns of ten, starting at (5,5), with Y growing by 20 per
            ' field. Fields 1 to 10 sit at X=5 with Y from 5 to 185. After the tenth, Y resets to
            ' 5 and X becomes 245, so field 11 sits at (245,5).
            PosX = nueva_Fila
            PosY = nueva_col
            For i = 1 To CInt(Me.MappingGrid.DataSource.Count)
                If Me.MappingGrid.Item(i - 1, 1).ToString.Trim = "Modificado" Then
                    cont_Fila += 1
                    NombreCampo = Me.MappingGrid.Item(i - 1, 2).ToString.Trim
                    TipoCampo = Me.MappingGrid.Item(i - 1, 3).ToString.Trim
                    ControlCampo = New CLS_ControlBase
                    ControlCampo.TipoCampo = TipoCampo.Trim.ToUpper
                    ControlCampo.ID_Plantilla = ID_Plantilla
                    ControlCampo.Descripcion = NombreCampo.Trim.ToLower
                    ControlCampo.Location = New System.Drawing.Point(PosX, PosY)
                    ControlCampo.TabIndex = cont_Col
                    ControlCampo.Width = width
                    ControlCampo.Nombre = NombreCampo
                    ' Only fields whose upper-cased type equals ResourceStrings.a(566393404) get a
                    ' letter from SpreadsheetHelper.NextColumnLetter and a calculation order of 0,
                    ' 1, 2 and so on, counted over those fields alone.
                    If ControlCampo.TipoCampo.Trim = ResourceStrings.a(566393404) Then
                        Codigo_letra = SpreadsheetHelper.NextColumnLetter(Codigo_letra)
                        ControlCampo.Letra = Codigo_letra
                        ControlCampo.OrdenCalculo = i_Letra
                        i_Letra += 1
                    End If
                    ControlCampo.Insert()
                    ' TabIndex advances by 4 per field, so the fields get 0, 4, 8 and so on.
                    cont_Col += 4
                    If cont_Fila Mod base = 0 Then
                        PosY = nueva_col
                        PosX += td_w
                    Else
                        PosY += th_w
                    End If
                    ControlCampo = Nothing
                End If
            Next
            strsql = ResourceStrings.a(566365520) & CStr(idBloq) & ResourceStrings.a(566416583) & bloqueNew.sqlCamposENC
            ' ColumnTH stores each included grid row index. Mapping rows mirror sheet columns, so
            ' that index is also the preview column that CargarLibroNuevo reads.
            For i = 1 To CInt(Me.MappingGrid.DataSource.Count)
                If Me.MappingGrid.Item(i - 1, 1).ToString.Trim = "Modificado" Then
                    ReDim Preserve ColumnTH(idx)
                    ReDim Preserve ColumnType(idx)
                    ColumnTH(idx) = i - 1
                    NombreCampo = Me.MappingGrid.Item(i - 1, 2).ToString.Trim
                    TipoCampo = Me.MappingGrid.Item(i - 1, 3).ToString.Trim
                    ColumnType(idx) = TipoCampo
                    If TipoCampo = ResourceStrings.a(566405685) Then
                        dato_type = ResourceStrings.a(566365551)
                    End If
                    If TipoCampo = "Texto" Then
                        dato_type = ResourceStrings.a(566365560)
                    End If
                    If TipoCampo = ResourceStrings.a(566421351) Then
                        dato_type = ResourceStrings.a(566365452)
                    End If
                    If TipoCampo = ResourceStrings.a(566421322) Then
                        dato_type = ResourceStrings.a(566365469)
                    End If
                    ' Each included field adds one column definition (its name plus a fragment
                    ' chosen by its display type) to the first statement. It also adds the same
                    ' name, preceded by the separator, to valuecheck.
                    strsql = strsql & ResourceStrings.a(566365481) & NombreCampo & ResourceStrings.a(566365488) & dato_type & ResourceStrings.a(566365503)
                    valuecheck = valuecheck & ResourceStrings.a(566418609) & NombreCampo
                    idx += 1
                End If
            Next
            strsql &= ResourceStrings.a(566400563)
            CountTH = idx
            TotalFilas = CInt(Me.MappingGrid.DataSource.Count)
            ' The statements built from sqlCamposENC and sqlCamposDET are sent together in one
            ' ExecuteNonQuery call.
            strsql = strsql & ResourceStrings.a(566365643) & CStr(idBloq) & ResourceStrings.a(566416583) & bloqueNew.sqlCamposDET & ResourceStrings.a(566400563)
            SqlHelper.ExecuteNonQuery(strsql, CONFIG.SystemConnectionString)
            Return idBloq
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566365666) & ex.Message)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' A new template cannot overwrite existing rows or pick a stored book, so both controls are
    ''' disabled. Choosing an existing book enables them.
    ''' </summary>
    Private Sub VerificarNewTemplate()
        If Me.NewTemplateRadio.Checked Then
            Me.OverwriteCheckBox.Enabled = False
        Else : Me.OverwriteCheckBox.Enabled = True
        End If

        Me.SourceGroup.Enabled = True

        If NewTemplateRadio.Checked Then
            Me.FilePathLabel.Enabled = False
            Me.FilePathTextBox.Enabled = False
        Else
            Me.FilePathLabel.Enabled = True
            Me.FilePathTextBox.Enabled = True
        End If

    End Sub

    Private Sub SelectModel()

        Dim d1 As DataRow
        Dim tempData As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor

            ' A Nothing result means no book was picked, and the fields keep their values.
            d1 = LORVAVEX.EVRERA.Funciones.ayudaF4x_(CLS_EXCEL_IMPORT_LIST.getAllBookList, Me.FilePathTextBox.Text, "Listado de Libros", ResourceStrings.a(566425650), ResourceStrings.a(566405671), ResourceStrings.a(566425633), ResourceStrings.a(566405685), String.Empty, String.Empty, String.Empty, String.Empty)
            If d1 Is Nothing Then Exit Sub
            ' Text is assigned before Tag, so whatever FilePathTextBox_TextChanged clears on the
            ' box happens before the new Tag value is stored.
            Me.FilePathTextBox.Text = d1("Nombre Libros").ToString.Trim
            Me.FilePathTextBox.Tag = d1("ID Plantilla").ToString.Trim
            Me.LibroCodeBuscar = CInt(d1("Cursor").ToString.Trim)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Listado de Libros", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' VerificarLibro requires a book name. In new-template mode it rejects a name for which
    ''' CLS_BLOQUE.getBookIdFromName returns 0 or more; a stored book keeps its own name.
    ''' </summary>
    Private Function VerificarLibro() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            If Me.ImportNameTextBox.Text.Trim.Length = 0 Then
                Throw New Exception(ResourceStrings.a(566366160))
            End If
            If Me.NewTemplateRadio.Checked AndAlso CLS_BLOQUE.getBookIdFromName(Me.ImportNameTextBox.Text.Trim) >= 0 Then
                Throw New Exception(ResourceStrings.a(566366082))
            End If
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' On leaving a mapping cell editor, a method named in ResourceStrings is called on that
    ''' textbox by late binding.
    ''' </summary>
    Private Sub onEditTextDataGridTransfer_Leave_Type(ByVal sender As Object, ByVal e As EventArgs)
        Dim al As Object = sender
        CallByName(al, ResourceStrings.a(566388228), CallType.Method)
    End Sub

#End Region
#Region "Inicialización"
    Private Sub ImportExcel_DF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.FormNameBarStaticItem.Caption = Me.Name
        ' The empty Tag marks that no stored book has been picked yet.
        Me.FilePathTextBox.Tag = String.Empty
        CLS_CONFIGIMPORTEXCEL.getBookId()
    End Sub

    ''' <summary>
    ''' On first activation only, an empty workbook is created to check that the workbook library
    ''' works. If it fails, a message is shown and the form is disposed.
    ''' </summary>
    Private Sub ImportExcel_DF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If ReadImportList Then
            ReadImportList = False
            Me.Cursor = Cursors.WaitCursor
            Try
                SpreadsheetGear.Factory.GetWorkbook()
            Catch ex As Exception
                MessageBox.Show(ResourceStrings.a(566393629), ResourceStrings.a(566412730))
                Me.Dispose()
            Finally
                Me.Cursor = Cursors.Default
            End Try
            Me.FileNameTextBox.Text = String.Empty
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ImportExcel_DF_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the wizard by disposing the form, without any confirmation.
        If e.KeyCode = Keys.Escape Then
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The clicked menu item's own Text becomes the value of the current mapping cell. It is also
    ''' written into that column's editing textbox, so the editor does not put the old text back.
    ''' </summary>
    Private Sub AddLastLine_MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyValueItem.Click, FillValueItem.Click, NextValueItem.Click, ToggleValueItem.Click
        Dim G_Result As DataGrid = Me.MappingGrid
        Dim X_index As Integer = Me.MappingGrid.CurrentRowIndex
        Dim selectTextDataGrid As DataGridCell = Me.MappingGrid.CurrentCell

        G_Result(X_index, selectTextDataGrid.ColumnNumber) = sender.Text
        Dim DestinyTextDataGrid As DataGridCell = Me.MappingGrid.CurrentCell
        MenuTransferencias(DestinyTextDataGrid.ColumnNumber).TextBox.Text = sender.Text

    End Sub

    ''' <summary>
    ''' Same behaviour for the row-related menu items: the item's Text goes into the current cell
    ''' and into its column editor.
    ''' </summary>
    Private Sub RemoveLastLine_MenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InsertRowItem.Click, AppendRowItem.Click
        Dim G_Result As DataGrid = Me.MappingGrid
        Dim X_index As Integer = Me.MappingGrid.CurrentRowIndex
        Dim selectTextDataGrid As DataGridCell = Me.MappingGrid.CurrentCell

        G_Result(X_index, selectTextDataGrid.ColumnNumber) = sender.Text
        Dim DestinyTextDataGrid As DataGridCell = Me.MappingGrid.CurrentCell
        MenuTransferencias(DestinyTextDataGrid.ColumnNumber).TextBox.Text = sender.Text

    End Sub

    ''' <summary>
    ''' On the type column, C, F, N and T set fixed types and Space cycles through them with
    ''' CopiarLineas. The textbox text is then written back to the grid cell whatever key was
    ''' pressed.
    ''' </summary>
    Private Sub MenuTransferencias_KeyDown_Type(ByVal sender As Object, ByVal e As KeyEventArgs)

        If e.KeyCode = Keys.C Then sender.text = ResourceStrings.a(566405685)
        If e.KeyCode = Keys.F Then sender.text = ResourceStrings.a(566421351)
        If e.KeyCode = Keys.N Then sender.text = ResourceStrings.a(566421322)
        If e.KeyCode = Keys.T Then sender.text = "Texto"

        If e.KeyCode = Keys.Space Then
            sender.text = Me.CopiarLineas(Me.MappingGrid.CurrentCell)
        End If
        Me.MappingGrid.Item(Me.MappingGrid.CurrentRowIndex, Me.MappingGrid.CurrentCell.ColumnNumber) = sender.Text

    End Sub

    Private Sub MenuTransferencias_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        If e.KeyCode = Keys.I Then sender.text = "Modificado"
        If e.KeyCode = Keys.N Then sender.text = "Sin Modificar"

        If e.KeyCode = Keys.Space Then
            sender.text = Me.CopiarLineasText(Me.MappingGrid.CurrentCell)
        End If
        Me.MappingGrid.Item(Me.MappingGrid.CurrentRowIndex, Me.MappingGrid.CurrentCell.ColumnNumber) = sender.Text

    End Sub

    Private Sub MappingGrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MappingGrid.GotFocus
        Me.SetProgramMessage(ResourceStrings.a(566393111))
    End Sub

    Private Sub PreviewGrid_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewGrid.GotFocus
        ' The preview hint is shown only when LibroCursor is 1; otherwise the status line is
        ' cleared.
        If Me.LibroCursor = 1 Then
            Me.SetProgramMessage(ResourceStrings.a(566393222))
            Return
        End If
        Me.SetProgramMessage(String.Empty)
    End Sub

    Private Sub MappingGrid_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MappingGrid.LostFocus
        Me.SetProgramMessage(String.Empty)
    End Sub

    Private Sub PreviewGrid_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewGrid.LostFocus
        Me.SetProgramMessage(String.Empty)
    End Sub

    Private Sub SheetList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SheetList.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a sheet rebuilds the preview and the mapping for it straight away, without
    ''' moving to the next page.
    ''' </summary>
    Private Sub SheetList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles SheetList.DoubleClick
        If LoadFile_Structure(Me.DS_Result) Then
            Me.MappingGrid.Focus()
        End If
    End Sub

    Private Sub FileNameTextBox_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FileNameTextBox.KeyUp
        ' F4 in the file box opens the same browse dialog as the button.
        If e.KeyCode = Keys.F4 Then
            Me.BrowseFileButton_Click(sender, e)
        End If
    End Sub

    Private Sub FileNameTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameTextBox.GotFocus

        Me.SetProgramMessage(ResourceStrings.a(566393686))

    End Sub

    Private Sub FileNameTextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameTextBox.LostFocus

        Me.SetProgramMessage(String.Empty)

    End Sub

    Private Sub FileNameTextBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FileNameTextBox.DoubleClick
        Me.BrowseFileButton_Click(sender, e)
    End Sub

    Private Sub FileNameTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileNameTextBox.TextChanged
        ' Opening the file is possible only while a file name is present.
        If Me.FileNameTextBox.Text.Trim.Length = 0 Then
            Me.OpenFileButton.Enabled = False
        Else
            Me.OpenFileButton.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' An empty result from the browse dialog returns focus to the box without changing it.
    ''' Otherwise the path is shown, and a path that fits MaxLength but is not accepted as a
    ''' spreadsheet is cleared.
    ''' </summary>
    Private Sub BrowseFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseFileButton.Click
        Dim Largo As Integer
        Dim Archivo As String = SpreadsheetHelper.BrowseForFile(String.Empty, String.Empty)
        Largo = Archivo.Length
        If Largo = 0 Then
            Me.FileNameTextBox.Focus()
            Return
        End If
        Me.FileNameTextBox.Text = Archivo
        If Me.FileNameTextBox.MaxLength >= Largo Then
            If Not SpreadsheetHelper.IsExcelFile(Me.FileNameTextBox.Text.Trim) Then
                Me.FileNameTextBox.Text = String.Empty
                MessageBox.Show(ResourceStrings.a(566387962))
                Return
            End If
        Else
            MessageBox.Show(ResourceStrings.a(566387889), ResourceStrings.a(566412730), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BrowseFileButton_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseFileButton.GotFocus

        Me.SetProgramMessage(String.Empty)

    End Sub

    Private Sub ExistingTemplateRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ExistingTemplateRadio.CheckedChanged
        VerificarNewTemplate()
        Me.FilePathTextBox.Focus()
    End Sub

    Private Sub NewTemplateRadio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewTemplateRadio.CheckedChanged
        VerificarNewTemplate()
    End Sub

    Private Sub FilePathTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FilePathTextBox.GotFocus

        Me.SetProgramMessage("Búsqueda de nombre de libro de excel a importar")

    End Sub

    Private Sub FilePathTextBox_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FilePathTextBox.LostFocus

        Me.SetProgramMessage(String.Empty)

    End Sub

    Private Sub FilePathTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FilePathTextBox.TextChanged
        ' Each text change sets a property named in ResourceStrings on the box to an empty string,
        ' by late binding.
        CallByName(sender, ResourceStrings.a(566405638), CallType.Set, String.Empty)
    End Sub

    Private Sub FilePathTextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FilePathTextBox.KeyDown
        ' F4 and double-click both open the book lookup, which is the only way to fill this box.
        If e.KeyCode = Keys.F4 Then
            Me.SelectModel()
        End If
    End Sub

    Private Sub FilePathTextBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FilePathTextBox.DoubleClick
        SelectModel()
    End Sub

    ''' <summary>
    ''' Every printable character and backspace (ChrW(8)) is swallowed, so typing cannot change the
    ''' box. Other control characters pass through.
    ''' </summary>
    Private Sub FilePathTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FilePathTextBox.KeyPress
        With e
            If Char.IsControl(.KeyChar) = False Then
                e.Handled = True
                Return
            End If
            With e
                If .KeyChar = ChrW(8) Then
                    e.Handled = True
                End If
            End With
        End With
    End Sub

    Private Sub OpenFileButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenFileButton.Click

        Me.SetProgramMessage("Ingresar datos para nueva configuración...")

        If Me.FileNameTextBox.Text.Trim.Length = 0 Then
            MessageBox.Show("El campo nombre debe ser diligenciado para poder continuar")
            Me.FileNameTextBox.Focus()
            Exit Sub
        End If

        Dim [value] As Int64

        ' The file is opened only when its length can be read and it is accepted as a spreadsheet.
        ' A message is shown first, then SpreadsheetHelper.OpenFileInFolder is called.
        If SpreadsheetHelper.TryGetFileLength(Me.FileNameTextBox, [value]) Then
            If Not SpreadsheetHelper.IsExcelFile(Me.FileNameTextBox.Text.Trim) Then
                MessageBox.Show(ResourceStrings.a(566362821))
                Exit Sub
            End If
            Dim pasw As String = UCase(System.IO.Path.GetExtension(Me.FileNameTextBox.Text.Trim))
            MessageBox.Show(ResourceStrings.a(566394132), ResourceStrings.a(566412730))
            SpreadsheetHelper.OpenFileInFolder(Me.FileNameTextBox.Text.Trim())
        End If

    End Sub

    Private Sub OpenFileButton_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles OpenFileButton.Leave
        Me.SetProgramMessage(String.Empty)
    End Sub

    ''' <summary>
    ''' ApplyButton reruns the preview-row validation against the mapping grid; its True/False
    ''' result is not used here.
    ''' </summary>
    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyButton.Click
        Me.Cursor = Cursors.WaitCursor
        SpreadsheetHelper.ValidateGridRows(Me.PreviewGrid, Me.MappingGrid)
        Me.Cursor = Cursors.Default
    End Sub

#End Region
End Class

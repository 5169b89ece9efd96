' Loads a table of report boards into a Windows Forms DataGrid, lets the user pick boards and
' references for its rows, and saves the edits back through a shared data adapter. Form_Load runs
' the loaders in a fixed order: the board controller and its table, the level rows and header
' data, the pick lists, then the grid layout. Each loader checks or clears bIniciado, so after one
' failure the later steps do nothing and the grid stays disabled. The level rows in dtNiveles
' drive header sorting, the key catalog and the selection window opened by F4 or double click.
Imports System.Data.SqlClient

Imports DevExpress.XtraBars

Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

Public NotInheritable Class TableEditorForm

    ''' <summary>
    ''' Work area id passed to the board controller's constructor. SetAreaId must be called before
    ''' the form loads, or the controller is built with zero.
    ''' </summary>
    Private iWorkSpace As Integer
    Private _DataGridTableStyle As DataGridTableStyle
    ''' <summary>
    ''' Editable board rows, filled in LoadCLS_TABLEROCONTROL. They are shown through the
    ''' DefaultView sorted by lngRef and written back by AcceptButton_Click.
    ''' </summary>
    Private dtTable As DataTable
    ''' <summary>
    ''' True from construction until the first Load event ends. Form_Load does its setup only while
    ''' it is set, so a repeated Load does nothing.
    ''' </summary>
    Private bFormOpening As Boolean

    ''' <summary>
    ''' Level rows from the controller with nombre_campo, tipo, cadena_validar and prioridad. They
    ''' set the header sort order, name the key column and become the selection window's relation
    ''' table.
    ''' </summary>
    Private dtNiveles As DataTable
    ''' <summary>
    ''' Header rows read in LoadNiveles. Fill_BASE copies them into dtAyudaGrid, and Form_Load then
    ''' clears and drops this table, so it exists only during loading.
    ''' </summary>
    Private dtBase As DataTable
    ''' <summary>
    ''' Header rows in level priority order. A copy is given to the selection window as its source
    ''' the first time it is opened.
    ''' </summary>
    Private dtAyudaGrid As DataTable
    ''' <summary>
    ''' Fixed NOTA/CUENTA pick list built in LoadModuleColumns and offered for the MARCA column.
    ''' </summary>
    Private dtEncabezados As DataTable
    ''' <summary>
    ''' Distinct values of the key column. They feed the key catalog help and the check made when a
    ''' key cell is left.
    ''' </summary>
    Private dtdeRef As DataTable

    ''' <summary>
    ''' Load success flag. It is set True at the start of Form_Load, cleared by any loader that
    ''' fails, read by the later loaders, and finally decides whether the grid and refresh item are
    ''' enabled.
    ''' </summary>
    Private bIniciado As Boolean

    ''' <summary>
    ''' A single selection window kept across calls. Grid_CellReference creates it only when the
    ''' field is Nothing, and ProcessInitialize_ replaces it.
    ''' </summary>
    Private mSelectionForm As BookSelectionForm
    Private oThread As Threading.Thread

    ''' <summary>
    ''' Header table name taken from the controller's book. It is used in the header and key queries
    ''' and passed to the selection window as its root key.
    ''' </summary>
    Private sTAB_ENC As String
    ''' <summary>
    ''' Field of the first level row whose tipo is CLAVE. It stays unset when there is no such row.
    ''' </summary>
    Private sColumnaClave As String
    ''' <summary>
    ''' .NET type name of the key column in dtBase, such as System.String. Grid_Clave_Leave uses it
    ''' to decide whether the key is quoted in its filter.
    ''' </summary>
    Private sTipoCampo As String

    Private CLS_TABLEROCONTROL As CLS_TABLEROCONTROL


    ''' <summary>
    ''' Full path of the last spreadsheet opened by ExcelButton_Click. It is set only after the
    ''' process started without error.
    ''' </summary>
    Private sArchivoSister As String

    ''' <summary>
    ''' Parameterless callback used to hand LoadSelectionForm to the selection window's Invoke.
    ''' </summary>
    Private Delegate Sub WorkerCallback()


    Public Sub New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        bFormOpening = True

    End Sub


#Region "    Atributos     "

    ''' <summary>
    ''' Edit permission flag read and written through GetAllowEdit and SetAllowEdit. SetupTablero
    ''' shows the CLAVE column only when it is True, so it must be set before the form loads.
    ''' </summary>
    Dim mAguja As Boolean

    ''' <summary>
    ''' Takes effect only if called before Form_Load, because that is when the controller is built
    ''' from iWorkSpace.
    ''' </summary>
    Public Sub SetAreaId(ByVal lngVal As Integer)

        iWorkSpace = lngVal

    End Sub


    Public Function GetAllowEdit() As Boolean
        GetAllowEdit = mAguja
    End Function

    Public Sub SetAllowEdit(ByVal bVal As Boolean)
        mAguja = bVal
    End Sub

#End Region

#Region "    Eventos     "

    ''' <summary>
    ''' Shows a closing notice, releases the loaded tables and aborts the worker thread if it is
    ''' running. Dispose sits after the Try block, so the form is disposed even when the cleanup
    ''' raised an error.
    ''' </summary>
    Private Sub CloseForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor

            EmptyMessageLabel.Text = "Cerrando la pantalla..."
            EmptyMessageLabel.Visible = True
            Application.DoEvents()

            ' Each table is cleared and its field set to Nothing. The guards let the cleanup run
            ' on tables that never loaded.
            If Not dtNiveles Is Nothing Then dtNiveles.Clear() : dtNiveles = Nothing
            If Not dtBase Is Nothing Then dtBase.Clear() : dtBase = Nothing
            If Not dtAyudaGrid Is Nothing Then dtAyudaGrid.Clear() : dtAyudaGrid = Nothing

            ' Abort is called only in the Running state. A thread that is waiting, sleeping or
            ' already finished is left as it is.
            If Not oThread Is Nothing AndAlso oThread.ThreadState = Threading.ThreadState.Running Then
                oThread.Abort()
            End If

        Catch ex As Exception
            MessageBox.Show("Error al cerrar la pantalla." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            EmptyMessageLabel.Visible = False
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
        End Try

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The loader order matters. LoadNiveles sets up the secondary adapter that LoadEncabezados
    ''' reuses, and LoadTipoDeDatos, called from LoadNiveles, reads dtBase before it is dropped
    ''' further down.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            FormNameBarStaticItem.Caption = Me.Name

            If bFormOpening Then 'Avoid event be called more than one time.
                ' From here on each loader first checks bIniciado, so after the first failure the
                ' remaining steps skip their work.
                bIniciado = True
                bFormOpening = False

                Me.RefreshItem.Enabled = False

                EmptyMessageLabel.Visible = True
                Application.DoEvents()

                ' The controller must exist before LoadNiveles and LoadEncabezados, which both
                ' read from it.
                Call Me.LoadCLS_TABLEROCONTROL()                            'Load CLS_TABLEROCONTROL

                Call LoadNiveles()

                Call LoadModuleColumns()

                Call LoadEncabezados()

                ' Header rows are copied into dtAyudaGrid in level priority order. The unsorted
                ' source is then cleared, since only the sorted copy is used afterwards.
                dtAyudaGrid = Fill_BASE(dtBase)

                If Not dtBase Is Nothing Then dtBase.Clear() : dtBase = Nothing

                Me.WindowState = FormWindowState.Maximized
                Call SetupTablero()
                ' The check box shows the stored allow-zeros setting, and AcceptButton_Click
                ' writes it back on save.
                AllowZerosCheckBox.Checked = Me.CLS_TABLEROCONTROL.ALLOWZEROS

                ' Lists the boards that share this configuration file, but only when there are at
                ' least two.
                Call LoadAyudaTableros()

            End If

        Catch ex As Exception
            MessageBox.Show("Error al cargar la pantalla de Seguimiento de Referencias." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            bFormOpening = False 'Forms is ready, user will use it.

            EmptyMessageLabel.Visible = False
            Application.DoEvents()
            ' The Finally block runs on success and on failure, so the refresh item and the grid
            ' are enabled exactly when bIniciado came through every loader.
            Me.RefreshItem.Enabled = bIniciado
            Me.GridGroupBox.Enabled = bIniciado
        End Try

    End Sub

    ''' <summary>
    ''' Save path, wired to RefreshItem. It renumbers the rows, writes dtTable through the adapter
    ''' set up in LoadCLS_TABLEROCONTROL and stores the allow-zeros choice. It then lists the boards
    ''' sharing the configuration file and disposes the form. On an error the form stays open with
    ''' its edits.
    ''' </summary>
    Private Sub AcceptButton_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RefreshItem.ItemClick
        Dim strMsg As String = String.Empty
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Takes the current rows in lngRef order, leaving out deleted ones, and renumbers them
            ' in steps of 100 without changing their order. For example, lngRef 5, 120 and 300
            ' become 100, 200 and 300, the same step AddReferenceRow uses.
            Dim dtrRows As DataRow() = dtTable.Select(String.Empty, "lngRef", DataViewRowState.CurrentRows)

            For i As Integer = 0 To dtrRows.Length - 1
                dtrRows(i)("lngRef") = (i + 1) * 100
            Next

            ' Pushes the pending row changes through the shared accessor's adapter, whose select
            ' was pointed at the configuration table during loading.
            AppContext.DataAccessor.DataAdapter.Update(dtTable)
            Me.CLS_TABLEROCONTROL.update_AllowZeros(Me.AllowZerosCheckBox.Checked)

            ' Unlike LoadAyudaTableros, this lists every board found, even a single one.
            Dim dtTableros As DataTable = CLS_TABLEROCONTROL.FindbyConfigFile(Me.CLS_TABLEROCONTROL.ARCHIVOCONFIGURACION)

            If Not dtTableros Is Nothing Then

                If dtTableros.Rows.Count > 0 Then
                    For Each drFila As DataRow In dtTableros.Rows
                        ' IIf adds the first name bare and puts each later name after a line
                        ' break. Two boards A and B give "A", a new line, then "B".
                        strMsg = strMsg & IIf(strMsg.Trim <> String.Empty, vbCrLf & drFila("TABLERO").ToString.Trim, drFila("TABLERO").ToString.Trim)
                    Next
                End If

            End If
            MsgBox("Se guardó!!" & IIf(strMsg.Trim <> String.Empty, vbCrLf & vbCrLf & "Para ver reflejados los cambios realice la" & " siguiente consulta: " & strMsg, String.Empty))
            Me.Dispose()
        Catch ex As Exception
            MessageBox.Show("Ha ocurrido un error al momento de modificar la cuenta contable. " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Shows the lngRef of the row under the current cell in the status message. A row with a null
    ''' lngRef leaves the message unchanged.
    ''' </summary>
    Private Sub DataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.CurrentCellChanged
        Try
            ' DataSource is dtTable's DefaultView, so CurrentRowIndex is a position in the sorted
            ' view. Item returns a DataRowView, and its Row is the underlying data row.
            Dim drwRow As DataRow = Me.DataGrid.DataSource.Item(Me.DataGrid.CurrentRowIndex).Row
            If Not drwRow Is Nothing AndAlso Not IsDBNull(drwRow("lngRef")) Then
                SetProgramMessage(String.Format("Reporte # {0}", drwRow("lngRef").ToString.Trim()))
            End If

        Catch ex As Exception
            MessageBox.Show("Error al hacer cambio de registro." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'Excel

    Private Sub ExcelButton_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles OpenReportItem.ItemClick
        ' bEnableEvents is cleared while the work runs and restored in Finally, so a second click
        ' during the run is ignored.
        Dim strFileName As String
        Dim strCurrentPage As String
        If bEnableEvents = True Then
            bEnableEvents = False

            Try
                Me.Cursor = Cursors.WaitCursor

                MessageBox.Show("Se iniciará el proceso de apertura de la hoja de calculo. " & vbCrLf & "Cuando acepte este mensaje pulse ""Volver a calcular libro"" si el sistema lo requiere.", "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The file name comes from the current time. The pattern uses hh, a 12-hour clock,
                ' so 15:07:09 and 03:07:09 both give 030709 in the time part.
                strFileName = String.Format("{0}.xls", Format(Now, "ddMMyy hhmmss"))
                ' Files go to temp\oficios under the current directory, which is created on first
                ' use.
                strCurrentPage = String.Format("{0}\temp\oficios", Environment.CurrentDirectory)

                If Not IO.Directory.Exists(strCurrentPage) Then
                    IO.Directory.CreateDirectory(strCurrentPage)
                End If


                Dim strArchivoCompleto As String = IO.Path.Combine(strCurrentPage, strFileName)

                Dim exeDirectory As String = String.Format("{0}{1}", Funciones.mod_path_(strCurrentPage), strFileName)
                Dim NewFile As New System.Diagnostics.ProcessStartInfo

                Dim NewProcess As New System.Diagnostics.Process

                ' The process is started with the file path as FileName and the folder as its
                ' working directory.
                NewFile.FileName = exeDirectory
                NewFile.WorkingDirectory = strCurrentPage
                NewProcess.StartInfo = NewFile

                NewProcess.Start()
                ' This is reached only when Start did not throw, so the stored path always belongs
                ' to a started process.
                sArchivoSister = exeDirectory
            Catch ex As Exception
                MessageBox.Show(String.Format("{0}", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub OptionsButton_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitItem.ItemClick

    End Sub

#End Region

#Region "    Funciones     "

    ''' <summary>
    ''' Builds the board controller for iWorkSpace. When the controller names a configuration table,
    ''' it replaces the shared data accessor with one on the system connection and loads that whole
    ''' table into dtTable.
    ''' </summary>
    Private Sub LoadCLS_TABLEROCONTROL()
        Dim sTabla As String
        Try

            If bIniciado Then
                Me.Cursor = Cursors.WaitCursor

                EmptyMessageLabel.Text = "Cargando archivo de configuración..."
                EmptyMessageLabel.Visible = True
                Application.DoEvents()

                Me.CLS_TABLEROCONTROL = New CLS_TABLEROCONTROL(Me.iWorkSpace, True)

                ' ARCHIVOCONFIGURACION is used as a table name in the SELECT. When it is empty,
                ' dtTable stays Nothing and SetupTablero later skips the grid.
                sTabla = Me.CLS_TABLEROCONTROL.ARCHIVOCONFIGURACION

                ' Data coneccion
                SetProgramMessage(String.Format("Reporte # {0}", sTabla))

                If sTabla <> String.Empty Then

                    ' AppContext.DataAccessor is shared and replaced here. AcceptButton_Click
                    ' saves through this same adapter.
                    AppContext.DataAccessor = New LORVAVEX.EVRERA.DataAccess.CLS_DATA(LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

                    AppContext.DataAccessor.SetDataAdapter_("SELECT * FROM " & sTabla)


                    dtTable = New DataTable("Base")

                    ' A failed fill clears bIniciado, but dtTable already exists as a new,
                    ' possibly empty table, so the STRREL step below still runs.
                    Try
                        AppContext.DataAccessor.DataAdapter.Fill(dtTable)
                    Catch ex As Exception
                        MessageBox.Show("Error al cargar la tabla " & sTabla & "." & vbCrLf & vbCrLf & "Se utilizará la información almacenada en la base de datos local del computador.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.bIniciado = False
                    End Try

                    If Not dtTable Is Nothing AndAlso dtTable.Columns.Contains("STRREL") Then
                        ' Rows added through the grid start with STRREL set to True, which shows
                        ' as a checked Visible box.
                        dtTable.Columns("STRREL").DefaultValue = True
                    End If

                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Error al cargar el control." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.bIniciado = False
        Finally
            Me.Cursor = Cursors.Default
            EmptyMessageLabel.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid's column styles from dtTable's columns, binds the grid to
    ''' dtTable.DefaultView and sorts that view by lngRef. Only columns named in the Select Case get
    ''' a style, so every other column stays out of the grid. Because the view is sorted, rows move
    ''' to their lngRef place as values change.
    ''' </summary>
    Private Sub SetupTablero()
        Try
            If Me.bIniciado AndAlso Not Me.dtTable Is Nothing Then
                Me.Cursor = Cursors.WaitCursor

                EmptyMessageLabel.Text = "Configurando el tablero..."
                EmptyMessageLabel.Visible = True
                Application.DoEvents()

                Me._DataGridTableStyle = New DataGridTableStyle

                ' Set formatting for the DataGridTableStyle
                Me._DataGridTableStyle.MappingName = dtTable.TableName.Trim()
                ' Sorting by header click is turned off, so the displayed order is always lngRef.
                Me._DataGridTableStyle.AllowSorting = False


                ' Clear Grid
                Me.DataGrid.TableStyles.Clear()

                ' Add the tablestyle to the datagrid's TableStyles collection
                Me.DataGrid.TableStyles.Add(Me._DataGridTableStyle)

                ' One slot per column position. The TABLERO and STRREL styles use their own
                ' variables, so some slots stay Nothing.
                Dim dgcColumnas(dtTable.Columns.Count) As DataGridTextBoxColumn
                Dim DataGridTextBoxColumn_ As New DataGridTextBoxColumn
                Dim dctTipodeDato As DataGridBoolColumn

                ' Nombre del tablero
                DataGridTextBoxColumn_.HeaderText = "Seleccione un Tablero"
                ' The TABLERO style is added before the loop, whatever its position in dtTable, so
                ' it is grid column 0. Grid_CellReference relies on this when it fills the column
                ' next to it.
                DataGridTextBoxColumn_.MappingName = "TABLERO"
                DataGridTextBoxColumn_.NullText = String.Empty
                DataGridTextBoxColumn_.Width = 300
                DataGridTextBoxColumn_.TextBox.MaxLength = 300
                Me._DataGridTableStyle.GridColumnStyles.Add(DataGridTextBoxColumn_)
                AddHandler DataGridTextBoxColumn_.TextBox.KeyDown, AddressOf Me.Grid_F4_CellReference
                AddHandler DataGridTextBoxColumn_.TextBox.GotFocus, AddressOf Me.Grid_CellReference_Got_Focus
                AddHandler DataGridTextBoxColumn_.TextBox.Leave, AddressOf Me.Grid_CellReference_Leave
                AddHandler DataGridTextBoxColumn_.TextBox.DoubleClick, AddressOf Me.Grid_CellReference_DoubleClick

                ' Same key filter as the REFERENCIA column: only digits and control keys get
                ' through.
                AddHandler DataGridTextBoxColumn_.TextBox.KeyPress, AddressOf Me.SoloNumeros

                For i As Integer = 0 To dtTable.Columns.Count - 1 Step 1

                    ' The match is case-insensitive after trimming, so a column named " clave"
                    ' still lands in the CLAVE case.
                    Select Case UCase(dtTable.Columns(i).ColumnName.Trim())
                        Case "DESCRIPCION"
                            dgcColumnas(i) = New DataGridTextBoxColumn
                            dgcColumnas(i).HeaderText = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).NullText = String.Empty
                            dgcColumnas(i).Width = 200
                            dgcColumnas(i).TextBox.MaxLength = 50
                            Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))

                        Case "CLAVE"
                            ' The key column is shown and editable only when edit permission was
                            ' set.
                            If mAguja Then
                                dgcColumnas(i) = New DataGridTextBoxColumn
                                dgcColumnas(i).HeaderText = dtTable.Columns(i).ColumnName
                                dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                                dgcColumnas(i).NullText = String.Empty
                                dgcColumnas(i).Width = 100
                                dgcColumnas(i).TextBox.MaxLength = 50
                                Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))
                                AddHandler dgcColumnas(i).TextBox.KeyDown, AddressOf Me.Grid_F4_Clave
                                AddHandler dgcColumnas(i).TextBox.GotFocus, AddressOf Me.Grid_CellReference_Got_Focus
                                AddHandler dgcColumnas(i).TextBox.Leave, AddressOf Me.Grid_Clave_Leave
                            End If

                        ' MARCA is shown under the header NOTA as one upper-case character. Any
                        ' key other than a digit or a control key opens the NOTA pick list through
                        ' HandleKeyPressLookup.
                        Case "MARCA"
                            dgcColumnas(i) = New DataGridTextBoxColumn
                            dgcColumnas(i).HeaderText = "NOTA"
                            dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).NullText = String.Empty
                            dgcColumnas(i).Width = 70
                            dgcColumnas(i).TextBox.MaxLength = 1
                            dgcColumnas(i).TextBox.CharacterCasing = CharacterCasing.Upper
                            Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))
                            AddHandler dgcColumnas(i).TextBox.KeyDown, AddressOf Me.Grid_F4_Nota
                            AddHandler dgcColumnas(i).TextBox.GotFocus, AddressOf Me.Grid_CellReference_Got_Focus
                            AddHandler dgcColumnas(i).TextBox.Leave, AddressOf Me.Grid_CellReference_Leave
                            AddHandler dgcColumnas(i).TextBox.KeyPress, AddressOf Me.HandleKeyPressLookup
                            AddHandler dgcColumnas(i).TextBox.DoubleClick, AddressOf Me.Grid_CellText_DoubleClick

                        Case "STRREL"
                            dctTipodeDato = New DataGridBoolColumn
                            dctTipodeDato.HeaderText = "Visible"
                            dctTipodeDato.MappingName = dtTable.Columns(i).ColumnName
                            dctTipodeDato.NullText = String.Empty
                            ' With AllowNull off, the check box has only two states, which matches
                            ' the True default set on STRREL.
                            dctTipodeDato.AllowNull = False
                            dctTipodeDato.Width = 70
                            Me._DataGridTableStyle.GridColumnStyles.Add(dctTipodeDato)

                        ' REFERENCIA uses the same selection window as TABLERO, opened by F4 or
                        ' double click.
                        Case "REFERENCIA"

                            '' REF
                            dgcColumnas(i) = New DataGridTextBoxColumn
                            dgcColumnas(i).HeaderText = "Cuenta Contable"
                            dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).NullText = String.Empty
                            dgcColumnas(i).Width = 300
                            dgcColumnas(i).TextBox.MaxLength = 300
                            Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))
                            AddHandler dgcColumnas(i).TextBox.KeyDown, AddressOf Me.Grid_F4_CellReference
                            AddHandler dgcColumnas(i).TextBox.GotFocus, AddressOf Me.Grid_CellReference_Got_Focus
                            AddHandler dgcColumnas(i).TextBox.Leave, AddressOf Me.Grid_CellReference_Leave

                            AddHandler dgcColumnas(i).TextBox.DoubleClick, AddressOf Me.Grid_CellReference_DoubleClick

                            AddHandler dgcColumnas(i).TextBox.KeyPress, AddressOf Me.SoloNumeros
                            '' REF

                        Case "POSICION"
                            ' A plain two-character text column with no help and no key filter.
                            dgcColumnas(i) = New DataGridTextBoxColumn
                            dgcColumnas(i).HeaderText = "Posición"
                            dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).NullText = String.Empty
                            dgcColumnas(i).Width = 60
                            dgcColumnas(i).TextBox.MaxLength = 2
                            Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))

                        ' Typing in HOJA is blocked by SoloLectura. Its value comes from F4, which
                        ' lists boards, or from double click, which opens the key catalog help.
                        Case "HOJA"
                            dgcColumnas(i) = New DataGridTextBoxColumn
                            dgcColumnas(i).HeaderText = "HOJA"
                            dgcColumnas(i).MappingName = dtTable.Columns(i).ColumnName
                            dgcColumnas(i).NullText = String.Empty
                            dgcColumnas(i).Width = 100
                            dgcColumnas(i).TextBox.MaxLength = 49
                            Me._DataGridTableStyle.GridColumnStyles.Add(dgcColumnas(i))
                            AddHandler dgcColumnas(i).TextBox.KeyDown, AddressOf Me.Grid_F4_Tablero
                            AddHandler dgcColumnas(i).TextBox.GotFocus, AddressOf Me.Grid_CellReference_Got_Focus
                            AddHandler dgcColumnas(i).TextBox.Leave, AddressOf Me.Grid_CellReference_Leave
                            AddHandler dgcColumnas(i).TextBox.KeyPress, AddressOf Me.SoloLectura
                            AddHandler dgcColumnas(i).TextBox.DoubleClick, AddressOf Me.Grid_Hoja_DoubleClick

                    End Select

                Next

                ' Bind the grid with the dataview property
                Me.DataGrid.DataSource = dtTable.DefaultView

                ' Sorting the values
                dtTable.DefaultView.Sort = "lngRef"
            End If
        Catch ex As Exception
            MessageBox.Show("Error al cargar el tablero." & vbCrLf & vbCrLf & "Mensaje del sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.bIniciado = False ' Error Loading form
        Finally
            Me.Cursor = Cursors.Default
            EmptyMessageLabel.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the level rows from the controller, builds a plus-joined field list, reads the header
    ''' table named by the book into dtBase, and then loads the key catalog. An empty level list or
    ''' a missing header table name stops the loading.
    ''' </summary>
    Private Sub LoadNiveles()
        Dim strTemp As String
        Try
            If bIniciado Then
                Me.Cursor = Cursors.WaitCursor

                EmptyMessageLabel.Text = "Cargando referencias existentes..."
                EmptyMessageLabel.Visible = True
                Application.DoEvents()

                Me.dtNiveles = CLS_TABLEROCONTROL.GetNiveles
                strTemp = String.Empty

                ' Without level rows nothing can be sorted or checked later, so loading stops
                ' here.
                If Me.dtNiveles Is Nothing OrElse Me.dtNiveles.Rows.Count <= 0 Then
                    MessageBox.Show("Error al cargar los niveles.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bIniciado = False
                    Exit Sub
                End If
                Dim strEstructura As String = dtNiveles.Rows(0)("nombre_campo").ToString.Trim()

                ' Each level adds its field name, and a NIVEL level with a validation string adds
                ' that string too. For example, NIVEL CUENTA with string X followed by another
                ' level SUBCUENTA gives CUENTA+X+SUBCUENTA+, and the Mid below leaves
                ' CUENTA+X+SUBCUENTA.
                For Each drw As DataRow In Me.dtNiveles.Rows
                    If drw("tipo").ToString.Trim = "NIVEL" Then
                        If drw("cadena_validar").ToString.Trim <> String.Empty Then
                            strTemp = strTemp & drw("nombre_campo").ToString.Trim() & "+" & drw("cadena_validar").ToString.Trim() & "+"
                        Else
                            strTemp = strTemp & drw("nombre_campo").ToString.Trim() & "+"
                        End If
                    Else
                        strTemp = strTemp & drw("nombre_campo").ToString.Trim() & "+"
                    End If
                Next

                EmptyMessageLabel.Text = "Cargando Encabezado..."
                Application.DoEvents()

                sTAB_ENC = Me.CLS_TABLEROCONTROL.WorkSpace.Book.TAB_ENC

                strTemp = Mid(strTemp, 1, strTemp.Length - 1)
                If sTAB_ENC <> String.Empty Then
                    ' SetDataAdapter_ on the secondary accessor gives LoadEncabezados and
                    ' LoadTipoDeDatos an adapter to reuse. The header rows come back ordered by
                    ' REFERENCIA.
                    AppContext.SecondaryAccessor.SetDataAdapter_("SELECT * FROM " & sTAB_ENC & " ORDER BY REFERENCIA")
                    dtBase = New DataTable("ENCABEZADO")
                    AppContext.SecondaryAccessor.DataAdapter.Fill(dtBase)
                Else
                    MessageBox.Show("No ha definido tablas para trabajar con el Libro", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bIniciado = False
                    Exit Sub
                End If

                ' Must run while dtBase is still loaded, because it reads the key column's type
                ' from it.
                Call LoadTipoDeDatos()
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando Tablero." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bIniciado = False ' Error Loading form
        Finally
            Me.Cursor = Cursors.Default
            EmptyMessageLabel.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the title label with one line per fixed-file row for the controller's work area, and
    ''' only the first line gets the "Referencias : " prefix. It only changes the CommandText of the
    ''' secondary adapter's existing SelectCommand, so it depends on LoadNiveles having created that
    ''' adapter.
    ''' </summary>
    Private Sub LoadEncabezados()
        Try
            Me.Cursor = Cursors.WaitCursor

            EmptyMessageLabel.Text = "Cargando el Archivo Fijo..."
            EmptyMessageLabel.Visible = True
            Application.DoEvents()

            Dim iTalRef As Integer = Me.CLS_TABLEROCONTROL.getAreaTrabajo

            Me.TitleLabel.Text = String.Empty

            ' A work area of zero or less leaves the title empty.
            If iTalRef > 0 Then

                AppContext.SecondaryAccessor.DataAdapter.SelectCommand.CommandText = "SELECT * FROM TALD015 WHERE ARCHIVO_BASE = " & CStr(iTalRef)

                Dim dtTableAux As New DataTable("ENCABEZADOS")

                AppContext.SecondaryAccessor.DataAdapter.Fill(dtTableAux)

                For Each drRow As DataRow In dtTableAux.Rows

                    ' Rows with an empty REFENCIA are skipped.
                    If Not drRow("REFENCIA").ToString.Trim() = String.Empty Then
                        ' Numeric references that parse as dates are rewritten as dd.MM.yyyy, and
                        ' any other value is shown as stored. For CUENTA 10, SUBCUENTA 05 and
                        ' REFENCIA A1, the first line reads "Referencias : 10.05.A1".
                        If drRow("TIPODATO").ToString.Trim = "NUMERICO" AndAlso IsDate(drRow("REFENCIA").ToString.Trim()) Then
                            TitleLabel.Text &= IIf(TitleLabel.Text = String.Empty, "Referencias : " & drRow("CUENTA").ToString.Trim() & "." & drRow("SUBCUENTA").ToString.Trim() & "." & Format(CDate(drRow("REFENCIA").ToString.Trim()), "dd.MM.yyyy"), vbCrLf & drRow("CUENTA").ToString.Trim() & "." & drRow("SUBCUENTA").ToString.Trim() & "." & Format(CDate(drRow("REFENCIA").ToString.Trim()), "dd.MM.yyyy"))
                        Else
                            TitleLabel.Text &= IIf(TitleLabel.Text = String.Empty, "Referencias : " & drRow("CUENTA").ToString.Trim() & "." & drRow("SUBCUENTA").ToString.Trim() & "." & drRow("REFENCIA").ToString.Trim(), vbCrLf & drRow("CUENTA").ToString.Trim() & "." & drRow("SUBCUENTA").ToString.Trim() & "." & drRow("REFENCIA").ToString.Trim())
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show("Error al cargar el encabezado." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bIniciado = False
        Finally
            Me.Cursor = Cursors.Default
            EmptyMessageLabel.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Returns a copy of the given table with its rows ordered by the level fields in prioridad
    ''' order. It returns Nothing when the input is Nothing, when there are no level rows, or when
    ''' an error occurs. The parameter shadows the dtTable field, so only the header rows passed in
    ''' are touched.
    ''' </summary>
    Private Function Fill_BASE(ByVal dtTable As DataTable) As DataTable
        Dim strRefNew As String = String.Empty
        Try
            Dim drFilas As DataRow()

            If Not dtTable Is Nothing Then

                Me.Cursor = Cursors.WaitCursor

                EmptyMessageLabel.Text = "Cargando diseño..."
                EmptyMessageLabel.Visible = True
                Application.DoEvents()

                drFilas = Me.dtNiveles.Select("", "prioridad")


                If drFilas.Length > 0 Then

                    For ii As Integer = 0 To drFilas.Length - 1

                        ' For levels CUENTA then SUBCUENTA by priority, the loop gives "CUENTA,
                        ' SUBCUENTA, ". The Mid below drops the final comma and space, leaving a
                        ' multi-column sort expression for Select.
                        strRefNew = strRefNew & Trim(drFilas(ii)("nombre_campo")) & ", "

                    Next

                    strRefNew = Mid(strRefNew, 1, strRefNew.Length - 2)

                    Dim dtTabledraft As New DataTable("BASE")
                    Dim drFilasBase As DataRow()

                    ' Clone copies only the schema. Rows are then imported one at a time in sorted
                    ' order, which is the order the copy keeps.
                    dtTabledraft = dtTable.Clone

                    drFilasBase = dtTable.Select(String.Empty, strRefNew)

                    If drFilasBase.Length > 0 Then

                        For ii As Integer = 0 To drFilasBase.Length - 1

                            dtTabledraft.ImportRow(drFilasBase(ii))

                        Next

                    End If

                    Fill_BASE = dtTabledraft
                    Exit Function

                End If

            End If

            Fill_BASE = Nothing

        Catch ex As Exception
            MessageBox.Show("Error al llenar la tabla base." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Fill_BASE = Nothing
        Finally
            Me.Cursor = Cursors.Default


            EmptyMessageLabel.Visible = False
            Application.DoEvents()
        End Try

    End Function

    ''' <summary>
    ''' Builds the fixed NOTA/CUENTA pick list offered for the MARCA column. Seven entries are
    ''' always added. Four more (Referencia, Visible, Saldo and Movimiento) are added only when
    ''' dtTable is loaded and has no STRREL column, which gives eleven.
    ''' </summary>
    Private Sub LoadModuleColumns()
        Dim drNewRow As DataRow
        Try

            If bIniciado Then

                Me.dtEncabezados = New DataTable

                dtEncabezados.Columns.Add("NOTA", GetType(String))
                dtEncabezados.Columns.Add("CUENTA", GetType(String))

                ' Tablero Unico
                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Tablero"
                drNewRow("CUENTA") = "TABLERO"
                Me.dtEncabezados.Rows.Add(drNewRow)

                ' Descripcion
                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Descripcion"
                drNewRow("CUENTA") = "NOTA"
                Me.dtEncabezados.Rows.Add(drNewRow)

                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Cuenta"
                drNewRow("CUENTA") = "CUENTA"
                Me.dtEncabezados.Rows.Add(drNewRow)

                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Subcuenta"
                drNewRow("CUENTA") = "SUBCUENTA"
                Me.dtEncabezados.Rows.Add(drNewRow)

                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = " de "
                drNewRow("CUENTA") = "DESDE"
                Me.dtEncabezados.Rows.Add(drNewRow)

                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Hasta"
                drNewRow("CUENTA") = "HASTA"
                Me.dtEncabezados.Rows.Add(drNewRow)

                If Not Me.dtTable Is Nothing Then
                    If Not Me.dtTable.Columns.Contains("STRREL") Then
                        drNewRow = dtEncabezados.NewRow
                        drNewRow("NOTA") = "Referencia"
                        drNewRow("CUENTA") = "REFERENCIA"
                        Me.dtEncabezados.Rows.Add(drNewRow)

                        drNewRow = dtEncabezados.NewRow
                        drNewRow("NOTA") = "Visible"
                        drNewRow("CUENTA") = "VISIBLE"
                        Me.dtEncabezados.Rows.Add(drNewRow)
                    End If
                End If

                drNewRow = dtEncabezados.NewRow
                drNewRow("NOTA") = "Orden"
                drNewRow("CUENTA") = "ORDEN"
                Me.dtEncabezados.Rows.Add(drNewRow)

                If Not Me.dtTable Is Nothing AndAlso Not Me.dtTable.Columns.Contains("STRREL") Then
                    drNewRow = dtEncabezados.NewRow
                    drNewRow("NOTA") = "Saldo"
                    drNewRow("CUENTA") = "SALDO"
                    Me.dtEncabezados.Rows.Add(drNewRow)

                    drNewRow = dtEncabezados.NewRow
                    drNewRow("NOTA") = "Movimiento"
                    drNewRow("CUENTA") = "MOVIMIENTO"
                    Me.dtEncabezados.Rows.Add(drNewRow)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Error al cargar el campo de selección." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.bIniciado = False 'Error loading form
        End Try
    End Sub

    ''' <summary>
    ''' Compares a name against the level field names, trimmed and ignoring case. It returns False
    ''' when nothing matches and True when the check itself raises an error.
    ''' </summary>
    Private Function ValidateColumn(ByVal sColumnData As String) As Boolean
        Try
            ValidateColumn = False
            For Each dtRow As DataRow In Me.dtNiveles.Rows
                If UCase(sColumnData.Trim()) = UCase(Trim(dtRow("nombre_campo"))) Then
                    Return True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("Error al validar si la columna pertenece al talonario." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Starts ProcessInitialize_ on a background thread, which does not keep the process alive at
    ''' exit. Only an error while starting the thread is caught here; errors inside it are not.
    ''' </summary>
    Private Sub ProcessInitialize()
        Try
            Dim oprocess As New System.Threading.Thread(AddressOf ProcessInitialize_)
            oprocess.IsBackground = True
            oprocess.Start()
        Catch ex As Exception
            MessageBox.Show("Error al iniciar el proceso." & vbCrLf & vbCrLf & "Mensaje del sistema :: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the named fields of a table into dtBase row by row while a progress bar counts them.
    ''' A COUNT on sCampoConteo first sets the bar's maximum, then a reader over the same connection
    ''' supplies the rows.
    ''' </summary>
    Private Sub CopyDataAdapter(ByVal sCampos As String, ByVal sTabla As String, ByVal sCampoConteo As String)
        Dim cmr As SqlCommand
        Dim dr As SqlDataReader
        Dim sqlcnn As SqlConnection
        Dim schemaTable As DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            sqlcnn = New SqlConnection(LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            cmr = New SqlCommand("SELECT COUNT(" & sCampoConteo & ") FROM " & sTabla, sqlcnn)
            sqlcnn.Open()

            Me.ProgressLabel.Visible = True
            Me.LoadProgressBar.Visible = True
            ' COUNT comes back as an int, so the DirectCast to Integer matches. That value becomes
            ' the bar's maximum.
            Me.LoadProgressBar.Maximum = DirectCast(cmr.ExecuteScalar(), Integer)
            Me.LoadProgressBar.Step = 1
            Me.LoadProgressBar.Minimum = 0
            Me.ProgressLabel.Text = Me.LoadProgressBar.Value & " de " & Me.LoadProgressBar.Maximum
            Application.DoEvents()

            cmr.CommandText = "SELECT " & sCampos & " FROM " & sTabla
            ' Allows 9999 seconds for the full read.
            cmr.CommandTimeout = 9999

            dr = cmr.ExecuteReader()
            Dim _Value As Object()

            While dr.Read
                ' On the first row, when dtBase does not exist yet, its columns are created from
                ' the reader's schema. An existing dtBase is appended to, so its columns must
                ' match the reader's order.
                If Me.dtBase Is Nothing Then
                    Me.dtBase = New DataTable("Base")
                    schemaTable = dr.GetSchemaTable
                    For Each dataRow_ As DataRow In schemaTable.Rows
                        dtBase.Columns.Add(dataRow_("ColumnName").ToString, Type.GetType(dataRow_("DataType").ToString))
                    Next
                End If

                Me.LoadProgressBar.PerformStep()
                Me.ProgressLabel.Text = Me.LoadProgressBar.Value & " de " & Me.LoadProgressBar.Maximum
                Application.DoEvents()

                Dim _Row As DataRow = dtBase.NewRow()
                ' The array is sized to dtBase's columns. GetValues fills as many values as fit,
                ' and ItemArray assigns them by position.
                ReDim _Value(dtBase.Columns.Count - 1)
                dr.GetValues(_Value)
                _Row.ItemArray = _Value
                dtBase.Rows.Add(_Row)
            End While

            dr.Close()
            sqlcnn.Dispose()

        Catch ex As Exception
            MessageBox.Show("Error al copiar los datos." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader and connection are closed again here, so they are released even after an
            ' error part way through.
            If Not dr Is Nothing Then dr.Close()
            If Not sqlcnn Is Nothing Then sqlcnn.Dispose()
            Me.LoadProgressBar.Visible = False
            Me.ProgressLabel.Visible = False
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Replaces mSelectionForm with a new window and runs LoadSelectionForm through that window's
    ''' Invoke. Grid_CellReference then reuses this instance, because it creates a window only when
    ''' the field is Nothing.
    ''' </summary>
    Private Sub ProcessInitialize_()

        Dim oTabla As New WorkerCallback(AddressOf LoadSelectionForm)

        mSelectionForm = New BookSelectionForm

        mSelectionForm.Invoke(oTabla)

        Console.WriteLine("adiosssss xD")

    End Sub

    ''' <summary>
    ''' Acts on whichever window mSelectionForm holds at the moment it runs.
    ''' </summary>
    Private Sub LoadSelectionForm()
        mSelectionForm.LoadChapters()
        Console.WriteLine("Carga de capítulos terminada.")
    End Sub

    ''' <summary>
    ''' Opens the selection window from a TABLERO or REFERENCIA cell and writes the choice back to
    ''' the grid. The o parameter is the cell's text box, reached late bound.
    ''' </summary>
    Private Sub Grid_CellReference(ByVal o As Object)
        Try
            ' One selection window is kept for the life of the form. The selected value is taken
            ' from the current cell on every call, and the previous call's text and checked entries
            ' are cleared; the source table and relation table are set only while they are empty,
            ' so later calls keep what earlier calls put there.
            If mSelectionForm Is Nothing Then
                mSelectionForm = New BookSelectionForm
            End If

            mSelectionForm.SetSelectedValue(CStr(o.Text.Trim))
            mSelectionForm.SetSelectedText(String.Empty)
            mSelectionForm.CheckedCount = 0

            If mSelectionForm.GetSourceTable() Is Nothing AndAlso Not dtAyudaGrid Is Nothing Then
                mSelectionForm.SetSourceTable(dtAyudaGrid.Copy())
            End If

            If mSelectionForm.GetRelationTable() Is Nothing Then
                mSelectionForm.SetRelationTable(dtNiveles.Copy())
            End If

            mSelectionForm.SetRootKey(sTAB_ENC)
            mSelectionForm.ShowDialog()

            ' With checked entries, the first one fills the current cell and each further one
            ' becomes a new row through AddReferenceRow. For example, three checked entries edit
            ' this row and add two more.
            If mSelectionForm.CheckedCount > 0 Then
                o.Text = mSelectionForm.CheckedTags(0)
                Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = mSelectionForm.CheckedTags(0)

                ' Column 0 is TABLERO, as set up in SetupTablero, so choosing a board also puts
                ' the entry's text in the next grid column.
                If Me.DataGrid.CurrentCell.ColumnNumber = 0 Then
                    Me.DataGrid(Me.DataGrid.CurrentRowIndex, 1) = mSelectionForm.CheckedTexts(0).Trim()
                End If

                ' Commits the edited row before AddReferenceRow reads the last view row for its
                ' order value.
                dtTable.DefaultView(Me.DataGrid.CurrentRowIndex).EndEdit()
                Dim dvVista As DataView = CType(Me.DataGrid.DataSource, DataView)

                For i As Integer = 1 To mSelectionForm.CheckedCount - 1
                    AddReferenceRow(mSelectionForm.CheckedTexts(i), mSelectionForm.CheckedTags(i))
                Next

            ElseIf mSelectionForm.GetSelectedValue() <> String.Empty Then
                ' With nothing checked, the single selected value fills the cell. Its text goes to
                ' column 1 only when that cell is still empty.
                o.Text = mSelectionForm.GetSelectedValue()
                Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = mSelectionForm.GetSelectedValue()

                If mSelectionForm.GetSelectedText() <> String.Empty Then
                    If Me.DataGrid.CurrentCell.ColumnNumber = 0 AndAlso Me.DataGrid(Me.DataGrid.CurrentRowIndex, 1).ToString.Trim() = String.Empty Then
                        Me.DataGrid(Me.DataGrid.CurrentRowIndex, 1) = mSelectionForm.GetSelectedText().Trim()
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Error al mostrar la ventana de referencias." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row whose lngRef is the last view row's value plus 100, or 100 when that value is
    ''' null. With a last lngRef of 300 the new row gets 400. Because the view is sorted by lngRef,
    ''' the new row shows at the bottom wherever InsertAt places it in Rows.
    ''' </summary>
    Private Sub AddReferenceRow(ByVal sTexto As String, ByVal sClave As String)
        Dim iOrden As Integer
        Try
            Dim dvVista As DataView = CType(Me.DataGrid.DataSource, DataView)
            Dim drUltima As DataRow = Me.DataGrid.DataSource.Item(dvVista.Count - 1).Row

            If IsDBNull(drUltima("lngRef")) Then
                iOrden = 0
            Else
                iOrden = CInt(drUltima("lngRef"))
            End If

            Dim drNueva As DataRow = Me.DataGrid.DataSource.Table.NewRow
            drNueva("DESCRIPCION") = sTexto
            drNueva("TABLERO") = sClave
            ' MARCA is set to an empty string rather than left null.
            drNueva("MARCA") = String.Empty
            drNueva("lngRef") = iOrden + 100
            Me.DataGrid.DataSource.Table.Rows.InsertAt(drNueva, iOrden + 1)

        Catch ex As Exception
            MessageBox.Show("Error al agregar el registro." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F4 and double-click help for MARCA. It shows dtEncabezados filtered by the cell's text and
    ''' writes the chosen NOTA into the cell.
    ''' </summary>
    Private Sub Grid_CellText(ByVal o As Object)
        Dim drRow As DataRow

        Try

            drRow = Funciones.ayudaF4x_(dtEncabezados, CStr(o.Text), "Ayuda de la columna", "NOTA", "NOTA", "CUENTA", "CUENTA",
                        String.Empty, String.Empty, String.Empty, String.Empty)

            If Not drRow Is Nothing Then
                o.Text = drRow("NOTA").ToString.Trim()
                Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = drRow("NOTA")

                ' EndEdit commits the value to the row, then BeginEdit on the row and on the grid
                ' reopens editing so the cursor stays in the same cell.
                dtTable.DefaultView(Me.DataGrid.CurrentRowIndex).EndEdit()
                dtTable.DefaultView(Me.DataGrid.CurrentRowIndex).BeginEdit()
                Me.DataGrid.BeginEdit(Me.DataGrid.TableStyles(0).GridColumnStyles(Me.DataGrid.CurrentCell.ColumnNumber), Me.DataGrid.CurrentRowIndex)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al mostrar la ayuda de la columna." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Key catalog help: lists dtdeRef and writes the chosen key into the current cell. When there
    ''' is no CLAVE level, sColumnaClave is Nothing, which VB compares equal to an empty string, so
    ''' the not-configured message is shown.
    ''' </summary>
    Private Sub Grid_DS_NOK(ByVal o As Object)

        Dim drRow As DataRow

        Try

            If dtdeRef.Rows.Count > 0 AndAlso sColumnaClave <> String.Empty Then
                drRow = Funciones.ayudaF4x_(dtdeRef, CStr(o.Text), "Ayuda de la descripcion", sColumnaClave, "Descripcion",
                            String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                If Not drRow Is Nothing Then
                    o.Text = drRow(sColumnaClave.Trim)
                    Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = drRow(sColumnaClave.Trim)
                End If

            Else
                MessageBox.Show("El catalogo no se encuentra configurado", "Catalogo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al mostrar la ayuda de la descripcion." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Board help for HOJA. It lists the controller's boards by NOMBRE, filtered by the cell's
    ''' text, and writes the chosen name into the cell.
    ''' </summary>
    Private Sub Grid_REF_NOK(ByVal o As Object)
        Dim drRow As DataRow
        Dim dtTableros As DataTable

        Try

            dtTableros = New DataTable("TABLEROS")
            dtTableros = Me.CLS_TABLEROCONTROL.GetAyudaTableros()

            If Not dtTableros Is Nothing AndAlso dtTableros.Rows.Count > 0 Then
                drRow = Funciones.ayudaF4x_(dtTableros, CStr(o.Text.Trim), "Ayuda de tableros", "NOMBRE", "Base",
                            String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                If Not drRow Is Nothing Then
                    o.Text = drRow("NOMBRE").ToString.Trim()
                    Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = drRow("NOMBRE").ToString.Trim()
                End If
            Else
                MessageBox.Show("No hay tableros configurados.", "Tableros", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al mostrar la ayuda de tableros." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the boards sharing the current configuration file, but only when there are two or
    ''' more. With one board or none, no message appears.
    ''' </summary>
    Private Sub LoadAyudaTableros()
        Try

            Dim dtTableros As DataTable = CLS_TABLEROCONTROL.FindbyConfigFile(Me.CLS_TABLEROCONTROL.ARCHIVOCONFIGURACION)
            Dim strMsg As String = String.Empty

            If Not dtTableros Is Nothing Then

                If dtTableros.Rows.Count > 1 Then
                    For Each drFila As DataRow In dtTableros.Rows
                        strMsg = strMsg & IIf(strMsg.Trim <> String.Empty, vbCrLf & drFila("TABLERO").ToString.Trim, drFila("TABLERO").ToString.Trim)
                    Next
                End If
            End If

            If Not strMsg.Trim = String.Empty Then
                MessageBox.Show("Listado de hojas a modificar: " & strMsg, "Mensaje", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al cargar la ayuda ." & vbCrLf & vbCrLf & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "    Funciones caja de texto"


    ''' <summary>
    ''' Focus handler shared by the help-enabled columns; it shows the F4 and double-click hint in
    ''' the status message.
    ''' </summary>
    Private Sub Grid_CellReference_Got_Focus(ByVal o As Object, ByVal e As System.EventArgs)
        Try

            Call SetProgramMessage("Visual - Para hacer visible una referencia presiune F4 o Doble Click.")

        Catch ex As Exception
            MessageBox.Show("Error al llegar a la ayuda de cabecera." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the status message when a cell is left.
    ''' </summary>
    Private Sub Grid_CellReference_Leave(ByVal o As Object, ByVal e As System.EventArgs)

        Try

            Call SetProgramMessage(String.Empty)

        Catch ex As Exception
            MessageBox.Show("Error." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Checks a typed key against dtdeRef when the cell is left. String and date keys are quoted
    ''' with inner quotes doubled, so A'B becomes KEY = 'A''B'. Keys of other types go into the
    ''' filter as typed. A missing key only raises a warning, and the value stays in the cell.
    ''' </summary>
    Private Sub Grid_Clave_Leave(ByVal o As Object, ByVal e As System.EventArgs)
        Dim drFilas As DataRow()
        Try

            Call SetProgramMessage(String.Empty)

            ' Empty cells are not checked.
            If o.Text.Trim <> String.Empty Then
                If sTipoCampo = "System.String" Or sTipoCampo = "System.DateTime" Then
                    drFilas = dtdeRef.Select(sColumnaClave & " = '" & CStr(o.Text.Trim).Replace("'", "''") & "'")
                Else
                    drFilas = dtdeRef.Select(sColumnaClave & " = " & o.Text.Trim)
                End If

                If drFilas.Length = 0 Then
                    MessageBox.Show("El valor ingresado no existe en el catalogo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Error." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ' Asigna la ayuda a la primera columna del área de trabajo
    Private Sub Grid_F4_CellReference(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Only F4 opens the selection window; every other key goes on to the text box unchanged.
        Try
            If e.KeyCode = Keys.F4 Then

                Call Grid_CellReference(o)

            End If

        Catch ex As Exception
            MessageBox.Show("Error al llamar la ayuda de  referencia." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F4 on the CLAVE column opens the key catalog help.
    ''' </summary>
    Private Sub Grid_F4_Clave(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.F4 Then

                Call Grid_DS_NOK(o)

            End If

        Catch ex As Exception
            MessageBox.Show("Error al llamar la ayuda de la clave." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F4 on the MARCA column opens the NOTA pick list.
    ''' </summary>
    Private Sub Grid_F4_Nota(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.F4 Then

                Call Grid_CellText(o)

            End If

        Catch ex As Exception
            MessageBox.Show("Error al llamar la ayuda de la columna." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F4 on the HOJA column opens the board list.
    ''' </summary>
    Private Sub Grid_F4_Tablero(ByVal o As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.KeyCode = Keys.F4 Then

                Call Grid_REF_NOK(o)

            End If

        Catch ex As Exception
            MessageBox.Show("Error al llamar la ayuda de tableros." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Double click on TABLERO or REFERENCIA opens the same selection window as F4.
    ''' </summary>
    Private Sub Grid_CellReference_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Grid_CellReference(sender)
    End Sub

    Private Sub Grid_CellText_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Grid_CellText(sender)
    End Sub

    Private Sub Grid_DS_NOK_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Grid_DS_NOK(sender)
    End Sub

    ''' <summary>
    ''' A double click on HOJA opens the key catalog help, while F4 on HOJA opens the board list.
    ''' </summary>
    Private Sub Grid_Hoja_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Grid_DS_NOK(sender)
    End Sub

#End Region

#Region "    Funciones Validacion - Caja de Texto"

    ''' <summary>
    ''' Swallows every printable key. Control keys such as Backspace still get through, so the cell
    ''' can be cleared but not typed into.
    ''' </summary>
    Private Sub SoloLectura(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Digits and control keys are typed normally. Any other character opens the NOTA pick list
    ''' without a filter, writes the chosen NOTA into the cell and restarts editing the same way
    ''' Grid_CellText does.
    ''' </summary>
    Public Sub HandleKeyPressLookup(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim drRow As DataRow
        Dim sPermitidos As String = "0123456789"
        If Not Char.IsControl(e.KeyChar) Then
            If InStr(sPermitidos, CStr(e.KeyChar)) <= 0 Then
                Try
                    drRow = Funciones.ayudaF4x_(dtEncabezados, String.Empty, "Ayuda de la columna", "NOTA", "NOTA", "CUENTA", "CUENTA",
                                String.Empty, String.Empty, String.Empty, String.Empty)

                    If Not drRow Is Nothing Then
                        sender.Text = drRow("NOTA").ToString.Trim()
                        Me.DataGrid(Me.DataGrid.CurrentRowIndex, Me.DataGrid.CurrentCell.ColumnNumber) = drRow("NOTA")

                        dtTable.DefaultView(Me.DataGrid.CurrentRowIndex).EndEdit()
                        dtTable.DefaultView(Me.DataGrid.CurrentRowIndex).BeginEdit()
                        Me.DataGrid.BeginEdit(Me.DataGrid.TableStyles(0).GridColumnStyles(Me.DataGrid.CurrentCell.ColumnNumber), Me.DataGrid.CurrentRowIndex)
                    End If

                Catch ex As Exception
                    MessageBox.Show("Error al mostrar la ayuda de celda especificada." & vbCrLf & vbCrLf & "Mensaje del Sistema: " & ex.TargetSite.Name.Trim() & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets only digits and control keys through. Char.IsDigit also accepts decimal digits from
    ''' other Unicode scripts.
    ''' </summary>
    Private Sub SoloNumeros(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) = False Then
            If Char.IsDigit(e.KeyChar) = False Then
                e.Handled = True
            End If

        End If
    End Sub

#End Region

#Region "    Funciones Tablero"

    ''' <summary>
    ''' Reads the distinct values of the key column into dtdeRef with GROUP BY and records that
    ''' column's type. Only the first CLAVE level is used. With none, dtdeRef stays empty and
    ''' sColumnaClave stays unset.
    ''' </summary>
    Private Sub LoadTipoDeDatos()
        Dim drFilas As DataRow()

        Try
            Me.dtdeRef = New DataTable("REFERENCIAS")

            drFilas = Me.dtNiveles.Select("tipo = 'CLAVE'")

            If drFilas.Length > 0 Then

                sColumnaClave = drFilas(0)("nombre_campo").ToString.Trim()

                AppContext.SecondaryAccessor.SetDataAdapter_("SELECT " & sColumnaClave & " FROM " & sTAB_ENC & " GROUP BY " & sColumnaClave)
                AppContext.SecondaryAccessor.DataAdapter.Fill(dtdeRef)

                ' The type is read from dtBase, so this must run before Form_Load drops that
                ' table.
                sTipoCampo = dtBase.Columns(sColumnaClave).DataType.ToString.Trim()

            End If
        Catch ex As Exception
            MessageBox.Show("Error al crear los campos de la referencia." & vbCrLf & vbCrLf & "Mensaje del Sistema : " & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region


End Class

' Loads licensed projects and their satellite products into two related DataTables on a worker
' thread, derives a license status and an update status for each row, and shows them in a
' master-detail grid. LoadDataControl starts LoadData_Async, which reports its progress by firing
' steps through the shared CLS_BackgroundCallBack; BackgroundCallBack_EventHandler turns each step
' into a splash, a message or grid binding. The fields TableProyectos, TableProductos and _DataSet
' are rebuilt by the worker and read by the handler, so the grid is bound only after the worker
' fires ConsultandoDatos. The Load handler must run before LoadDataControl because it creates the
' callback object.
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls
Imports LORVAVEX.EVRERA.[GLOBAL]

Namespace Controls
Public Class UpdateProductsXtraUserControl
    ''' <summary>
    ''' Shown on the EnEjecucion step and hidden on FinEjecucion, both in
    ''' BackgroundCallBack_EventHandler.
    ''' </summary>
    Private _LoadingSplash As CTRL_LoadingSplash
    Private _BackgroundCallBack As CLS_BackgroundCallBack
    ''' <summary>
    ''' Both tables are replaced by the worker on every load; these first instances only give the
    ''' DataSet named tables before any load.
    ''' </summary>
    Private TableProyectos As New DataTable() With {.TableName = "Proyectos"}
    Private TableProductos As New DataTable() With {.TableName = "Productos"}
    Private _DataSet As New DataSet()
    Private Sub LoadData_Coursed(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Creates the splash and the callback and subscribes to its steps, so LoadDataControl
            ' fails if called before this handler runs.
            _LoadingSplash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Normal, DevExpress.Utils.HorzAlignment.Center)
            _BackgroundCallBack = New CLS_BackgroundCallBack
            AddHandler _BackgroundCallBack.GralCallBack, AddressOf BackgroundCallBack_EventHandler
            TableProyectos.Columns.Add("CurrentVersionProduct", GetType(Integer))
            TableProductos.Columns.Add("CurrentVersion", GetType(Integer))
            _DataSet.Tables.Add(TableProyectos)
            _DataSet.Tables.Add(TableProductos)

            ' The two license editors differ only in their second argument; the project column and
            ' the product column each get their own editor for the integer status values written
            ' below.
            GridColumnStatus.ColumnEdit = Funciones.GetStatusLicenseRepositoryItemImageComboBox(True, True)
            GridColumn_StatusLicense.ColumnEdit = Funciones.GetStatusLicenseRepositoryItemImageComboBox(True, False)

            GridColumn_ColStatus.ColumnEdit = Funciones.GetStatusProductRepositoryItemImageComboBox(True, True)
            GridColumn_Version.ColumnEdit = Funciones.GetStatusProductRepositoryItemImageComboBox(True, False)
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", ex.Message), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub LoadDataControl()
        ' Runs the load on a new thread; results reach the UI only through GralCallBack events,
        ' never as a return value.
        _BackgroundCallBack.RunMethod(New System.Threading.Thread(Sub() LoadData_Async(_BackgroundCallBack)))
    End Sub

    Private Sub BackgroundCallBack_EventHandler(sender As Object, e As CLS_BackgroundResponse)
        Try
            Dim Step_1 = e.Response.StepCustom
            Select Case Step_1
                Case Estados.Error
                    MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", e.Response.MssgError), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case Estados.CancelarEjecucion
                    MessageBox.Show("No se ha podido determinar el estado de las licencias del proyecto y los productos.", Titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Estados.EnEjecucion
                    _LoadingSplash.Show("Verificando estado de la consulta", "Verificación de la consulta")
                Case Estados.FinEjecucion
                    _LoadingSplash.Hide()
                Case Estados.ConsultandoDatos
                    ' Passing False creates no constraints, so product rows whose ProjectId
                    ' matches no project are kept; the relation gives the grid its
                    ' project-to-products detail level.
                    _DataSet.Relations.Add("RelacionProyecto_Satelite", TableProyectos.Columns("ProjectId"), TableProductos.Columns("ProjectId"), False)
                    GridControl_Proyects.DataSource = TableProyectos
            End Select
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", ex.Message), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub LoadData_Async(_CallBack_ As CLS_BackgroundCallBack)
        Try
            _CallBack_.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Estados.EnEjecucion})
            Dim BussProyect As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
            ' The DataSet rejects a second table with the same name, so the old tables are removed
            ' before the freshly fetched ones, renamed to Proyectos and Productos, are added.
            _DataSet.Tables.Clear()
            TableProyectos = GetDataTableProyectos()
            TableProyectos.TableName = "Proyectos"
            ' Status columns are added only when the source table lacks them, so the writes
            ' further down always find a column.
            If Not TableProyectos.Columns.Contains("CurrentVersionProduct") Then
                TableProyectos.Columns.Add("CurrentVersionProduct", GetType(Integer))
            End If
            If Not TableProyectos.Columns.Contains(GridColumnStatus.FieldName) Then
                TableProyectos.Columns.Add(GridColumnStatus.FieldName, GetType(Integer))
            End If

            TableProductos = GetDataTableProductos()
            TableProductos.TableName = "Productos"
            If Not TableProductos.Columns.Contains("CurrentVersion") Then
                TableProductos.Columns.Add("CurrentVersion", GetType(Integer))
            End If
            If Not TableProductos.Columns.Contains(GridColumn_StatusLicense.FieldName) Then
                TableProductos.Columns.Add(GridColumn_StatusLicense.FieldName, GetType(Integer))
            End If
            _DataSet.Tables.Add(TableProyectos)
            _DataSet.Tables.Add(TableProductos)

            ' Each product's license status comes from its DateCreated field: 1 when the date is
            ' at least 90 days from now, 3 when already past, 2 in between.
            If TableProductos IsNot Nothing And TableProductos.Rows.Count > 0 Then
                For row As Integer = 0 To TableProductos.Rows.Count - 1
                    Dim DateSystem = CDate(TableProductos(row)(GridColumn_DateCreated.FieldName))
                    ' Example: a date 120 days ahead gives 1, one 10 days ahead gives 2, yesterday
                    ' gives 3.
                    If (DateSystem >= DateTime.Now.AddDays(90)) Then
                        TableProductos(row)(GridColumn_StatusLicense.FieldName) = 1
                    ElseIf DateSystem < DateTime.Now Then
                        TableProductos(row)(GridColumn_StatusLicense.FieldName) = 3
                    Else
                        TableProductos(row)(GridColumn_StatusLicense.FieldName) = 2
                    End If
                Next
            End If

            'Continue Get Status Licencia
            Dim _objProyectos As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            ' Each project takes an aggregate of its products' license statuses; a project with no
            ' products keeps its column unset.
            For Each _Row_ As DataRow In TableProyectos.Rows
                _objProyectos = BussProyect.GetEntityObject(_Row_)
                Dim rowsProductos = TableProductos.Select(String.Format("ProjectId= {0}", _objProyectos.Id))
                If rowsProductos IsNot Nothing And rowsProductos.Length > 0 Then
                    ' Any 3 wins and stops the scan; otherwise any 1 gives 1; statuses 2,1,2 give
                    ' 1, while products that are all 2 leave the starting 0.
                    Dim Status As Integer = 0
                    For Each _row__ As DataRow In rowsProductos
                        If _row__(GridColumn_StatusLicense.FieldName) = 3 Then
                            Status = 3
                            Exit For
                        ElseIf _row__(GridColumn_StatusLicense.FieldName) = 1 Then
                            Status = 1
                        End If
                    Next
                    _Row_.BeginEdit()
                    _Row_(GridColumnStatus.FieldName) = Status
                    _Row_.EndEdit()
                End If
            Next
            ' Fills the update-status columns before the grid is bound.
            ValidarProdutosProyecto()
            ' Fired last on success so the handler binds only fully computed tables.
            _CallBack_.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Estados.ConsultandoDatos})
        Catch ex As Exception
            ' An exception while cancellation is pending is reported as a cancellation rather than
            ' as an error.
            If _CallBack_.CancellationPending Then
                _CallBack_.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Estados.CancelarEjecucion})
            Else
                _CallBack_.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Estados.Error, .MssgError = String.Format("{0}", ex.Message)})
            End If
        Finally
            ' Sent on every path, so the splash is always hidden.
            _CallBack_.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Estados.FinEjecucion})
        End Try
    End Sub

    Public Sub OpenAssistantUpdate()
        If TableProyectos IsNot Nothing AndAlso TableProyectos.Rows.Count > 0 Then
            ' Selected handles include group rows, which have no data row and are skipped.
            Dim GridSelectRows = GridView_Projects.GetSelectedRows()
            If GridSelectRows IsNot Nothing Then
                If GridSelectRows.Length > 0 Then
                    Dim FiltersIndexRows = New List(Of Integer)
                    For Each _RowSel In GridSelectRows
                        If Not GridView_Projects.IsGroupRow(_RowSel) Then
                            ' Converts the view handle to the row's index in TableProyectos, which
                            ' stays valid whatever the grid's sorting or grouping.
                            FiltersIndexRows.Add(GridView_Projects.GetDataSourceRowIndex(_RowSel))
                        End If
                    Next
                    Dim CountRowChecked = FiltersIndexRows.Count
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches the projects for CONFIG.LicenseSerial; on failure it shows the message itself and
    ''' returns Nothing, and the caller then fails at its next member access and reports that
    ''' through the Error step.
    ''' </summary>
    Private Function GetDataTableProyectos() As DataTable
        Try
            Return New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetProjectsTable(CONFIG.LicenseSerial)
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", ex.Message), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

    Private Function GetDataTableProductos()
        Try
            ' Same pattern as GetDataTableProyectos: the message is shown here and Nothing is
            ' returned.
            Return New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProductoSatelliteBAL().GetProductosTable()
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", ex.Message), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Marks each satellite row Updated when the installed version equals Modulo and Add otherwise.
    ''' A satellite that the project's installed products don't list is Add. A project is Add if any
    ''' of its satellites is Add. An exception ends the whole pass, so later rows stay unmarked.
    ''' </summary>
    Private Sub ValidarProdutosProyecto()
        Dim BusinessProyecto As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
        Try
            If TableProyectos IsNot Nothing AndAlso TableProyectos.Rows.Count > 0 Then
                For Each rowProyect As DataRow In TableProyectos.Rows
                    Dim Proyecto = BusinessProyecto.GetEntityObject(rowProyect)
                    If Proyecto IsNot Nothing Then
                        Dim Productos = CLS_ProductsProcess.GetProducts(Proyecto)
                        Dim RowsSats = TableProductos.Select(String.Format("ProjectId= {0}", Proyecto.Id))
                        If RowsSats IsNot Nothing AndAlso RowsSats.Length > 0 Then
                            Dim IsAdd As Boolean = False
                            For Each RowSat As DataRow In RowsSats
                                ' The installed product is matched to the row's Satelites value by
                                ' name, ignoring case.
                                Dim Satelite = Productos.Find(Function(x) x.Name.Equals(RowSat(GridColumn_Satelites.FieldName).ToString(), StringComparison.OrdinalIgnoreCase))
                                If Satelite IsNot Nothing AndAlso Satelite.Version = RowSat(GridColumn_Modulo.FieldName) Then
                                    RowSat(GridColumn_Version.FieldName) = CInt(Funciones.StatusProduct.Updated)
                                Else
                                    RowSat(GridColumn_Version.FieldName) = CInt(Funciones.StatusProduct.Add)
                                End If
                            Next
                            For Each RowSat As DataRow In RowsSats
                                ' The DBNull check keeps the comparison from running on rows that
                                ' were never marked.
                                If Not IsDBNull(RowSat(GridColumn_Version.FieldName)) AndAlso RowSat(GridColumn_Version.FieldName) = CInt(Funciones.StatusProduct.Add) Then
                                    IsAdd = True
                                End If
                            Next
                            ' The column gets the enum value itself, not its CInt form used for
                            ' the product rows.
                            rowProyect(GridColumn_ColStatus.FieldName) = If(IsAdd, Funciones.StatusProduct.Add, Funciones.StatusProduct.Updated)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Se ha encontrado el siguiente error: {0}", ex.Message), Titulo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
End Namespace

' Lets the user pick projects listed by a license web service, downloads each chosen project's
' groups, positions, users, user relations and products from that project's own database, and then
' saves them into the central database. Three CLS_BackgroundCallBack workers drive the flow.
' bgwProjects fills the project grid. bgwDownloads walks the checked rows and queues data into the
' dtImport* tables, and its STEP_FIN handler starts bgwImports, which saves the queued rows. Each
' one-argument worker method has a two-argument overload of the same name that turns its step
' codes into splash, grid and message-box updates. The steps share the current project fields, the
' queue, duplicate and central tables, and the first* flags.
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.Controls
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer
Imports Service = LORVAVEX.MINETRA.CoreFoundation.DbMinetraWS.Service
Imports System.Threading


Namespace Controls
Public Class MigrateProjectsXtraUserControl

#Region "Declaraciones"

    ''' <summary>
    ''' Worker for the project list. Load wires its GralCallBack to the two-argument
    ''' LoadProjectsCallBack, which handles every step code the one-argument overload fires.
    ''' </summary>
    Private bgwProjects As CLS_BackgroundCallBack
    ''' <summary>
    ''' Its GralCallBack goes to the two-argument GetInfoProjects, and DownloadProgressUpdate also
    ''' fires its progress reports on it.
    ''' </summary>
    Private bgwDownloads As CLS_BackgroundCallBack 'Se usa para descargar info de DBMinetra y DBLService
    ''' <summary>
    ''' Worker that saves the queued rows. Its events go to ImportProjects, and ImportProgressUpdate
    ''' fires STEP_PROJECT_RESPONSE_IMPORT on it.
    ''' </summary>
    Private bgwImports As CLS_BackgroundCallBack
    ''' <summary>
    ''' Shown with progress by the download handler on STEP_GET, and hidden on STEP_CLEAR_PROJECTS
    ''' and STEP_FIN.
    ''' </summary>
    Private ctrlSplashDownload As CTRL_LoadingSplash
    ''' <summary>
    ''' Driven only by ImportProjects: reset and shown on STEP_GET, updated per stage, hidden on
    ''' STEP_CLEAR_PROJECTS.
    ''' </summary>
    Private ctrlSplashUpload As CTRL_LoadingSplash
    Private ctrlSplashLoadProject As CTRL_LoadingSplash 'Se usa para informar que se estan cargando los proyectos
    ''' <summary>
    ''' Receives the tables that CreateColumns and CreateProductsColumns build in Load, not the ones
    ''' the field initializers create, because both methods replace the fields first.
    ''' </summary>
    Private dsLocalProjects As New DataSet(LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.CORP_Dataset)
    ''' <summary>
    ''' Replaced during Load by CreateProductsColumns. One row per matched satellite product of
    ''' every downloaded project, selected later by PROJECT_CODE.
    ''' </summary>
    Private dtImportProducts As New DataTable(LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.CORP_DTProjects)
    ''' <summary>
    ''' Products returned by CLS_ProductsProcess.GetProducts for the project being downloaded.
    ''' AddProducts matches satellites against it by Name.
    ''' </summary>
    Private _products As List(Of CLS_ProductoSatelliteInfo)
    Private _wsProjects As List(Of CLS_ProjectInfo)    'Proyectos encontrados en el WS
    Private _localProjects As List(Of CLS_ProjectInfo)    'Proyectos encontrados en la base de datos local
    Private _bllProject As New CLS_Project
    ''' <summary>
    ''' Queue of projects to import: a clone of dtProjects made on the first download after a reset,
    ''' holding one copy of each checked, reachable project row with STATUSPROJECT set.
    ''' </summary>
    Dim dtImportProjects As DataTable
    ''' <summary>
    ''' Replaced during Load by CreateColumns, and bound to the grid by the STEP_LOCAL_PROJECTS
    ''' handler.
    ''' </summary>
    Dim dtProjects As New DataTable(DTB_PROJECT)
    ''' <summary>
    ''' Users queued for saving, one row per login not found centrally or among earlier projects of
    ''' the run. After the import, DbMinetra_CLASS holds each user's new operator id.
    ''' </summary>
    Dim dtImportUsers As New DataTable
    ''' <summary>
    ''' Colliding users: the matched rows flagged Existente, each followed by the incoming row that
    ''' matched them.
    ''' </summary>
    Dim dtUsersDuplicated As New DataTable
    ''' <summary>
    ''' Central users, reloaded at the start of every download run.
    ''' </summary>
    Dim dtUsers As DataTable
    ''' <summary>
    ''' Groups queued for saving. After their save, DbMinetra_CLASS holds each group's new central
    ''' id, which the user step reads.
    ''' </summary>
    Dim dtImportGroups As New DataTable
    Dim dtGroupsDuplicated As New DataTable
    ''' <summary>
    ''' Central groups, reloaded per run. The user step takes their ID column when a user's IDGROUP
    ''' matches.
    ''' </summary>
    Dim dtGroups As New DataTable
    ''' <summary>
    ''' Positions queued for saving, keyed by CVEPUESTO. DbMinetra_CLASS receives the new central
    ''' id.
    ''' </summary>
    Dim dtImportPuestos As New DataTable
    Dim dtPuestosDuplicated As New DataTable
    ''' <summary>
    ''' Central positions, reloaded per run and searched by CVEPUESTO in both the download and the
    ''' user step.
    ''' </summary>
    Dim dtPuestos As New DataTable
    ''' <summary>
    ''' Relation rows from every downloaded project, tagged with PROJECT_ID. The user step looks
    ''' them up by IDOPERATOR and PROJECT_ID.
    ''' </summary>
    Dim dtRelations As New DataTable
    ''' <summary>
    ''' Each first* flag stays True until its Get* method sees a non-empty table. That call then
    ''' replaces the queue table with a clone of the downloaded schema. ClearInstance and
    ''' ClearTables set the flags back to True, so the next run starts with fresh tables.
    ''' </summary>
    Dim firstGroups As Boolean = True
    Dim firstUsers As Boolean = True
    Dim firstPuestos As Boolean = True
    Dim firstRelations As Boolean = True
    Dim firstProjects As Boolean = True
    ''' <summary>
    ''' Current project fields written by the download loop. GetGroups, GetPuestos, GetUsers and
    ''' GetRelations stamp them onto every row they receive, so they must be set before those calls.
    ''' </summary>
    Dim projectName As String
    Dim projectId As String
    Dim projectSerial As String
    ''' <summary>
    ''' Built from each queued row by ImportProjectsGeneric. Its Consecutivo decides whether groups,
    ''' positions, users and products follow for that project.
    ''' </summary>
    Dim _projectInfo As CLS_ProjectInfo 'Proyecto seleccionado actualmente
    ''' <summary>
    ''' Denominator for the splash text "n of count" and for the progress percentage. It holds
    ''' checked projects during the download and queued projects during the import.
    ''' </summary>
    Dim fileProcessCount As Integer
    Dim _productsFinal As New List(Of CLS_ProductoSatelliteInfo)

    ''' <summary>
    ''' Must be set before LoadProjects. The worker calls GetProjects on it, and if it is Nothing
    ''' the call throws and ends in STEP_ERROR_GET_PROJECTS.
    ''' </summary>
    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy

    ''' <summary>
    ''' Its SerialKey selects projects from the web service, and after an import from
    ''' _bllProject.GetProjects.
    ''' </summary>
    Public Property LicenseInfo As CLS_LicenseInfo

    ''' <summary>
    ''' Set True by ImportProjects on STEP_FIN, after the project list has been serialized.
    ''' </summary>
    Public Property Complete As Boolean = False

    ''' <summary>
    ''' Running counters that number queued rows in IMPORT_INDEX across all projects of one download
    ''' run, reset in ClearInstance. If the first project queues 3 groups, they get 1 to 3, and 2
    ''' groups from the next project get 4 and 5.
    ''' </summary>
    Dim groupsLoadCount As Integer = 0
    Dim puestosLoadCount As Integer = 0
    Dim usersLoadCount As Integer = 0
#End Region

#Region "Enumerados"

    ''' <summary>
    ''' Stored in ProcessStatus.TypeProcess to mark a report as coming from the download or from the
    ''' import.
    ''' </summary>
    Enum TypeProcess
        Download = 1
        Import = 2
    End Enum
    ''' <summary>
    ''' Stage reported in ProcessStatus.StepProcess. The handlers update the row's status cells only
    ''' for Projects and Products; the other stages move the splash bar alone.
    ''' </summary>
    Enum StepProcess
        Projects = 0
        Puess = 1
        Groups = 2
        Users = 3
        Products = 4
    End Enum

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
#End Region

    ''' <summary>
    ''' Creates the workers and splashes, builds the two tables, adds them to dsLocalProjects and
    ''' sets the status column editors.
    ''' </summary>
    Private Sub MigrateProjectsXtraUserControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Each GralCallBack is wired to the two-argument method that shares its name with the
            ' one-argument worker method, so each worker has a single handler for all its step
            ' codes.
            bgwProjects = New CLS_BackgroundCallBack

            AddHandler bgwProjects.GralCallBack, AddressOf LoadProjectsCallBack

            bgwDownloads = New CLS_BackgroundCallBack

            AddHandler bgwDownloads.GralCallBack, AddressOf GetInfoProjects

            bgwImports = New CLS_BackgroundCallBack

            AddHandler bgwImports.GralCallBack, AddressOf ImportProjects
            ctrlSplashDownload = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Downloads, DevExpress.Utils.HorzAlignment.Center)
            ctrlSplashLoadProject = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.None, DevExpress.Utils.HorzAlignment.Center)
            ctrlSplashUpload = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Downloads, DevExpress.Utils.HorzAlignment.Center)

            ' Both calls must come before the Tables.Add lines, because they replace
            ' dtImportProducts and dtProjects with the tables the dataset and grid use.
            CreateProductsColumns()
            CreateColumns()

            dsLocalProjects.Tables.Add(dtProjects)
            dsLocalProjects.Tables.Add(dtImportProducts)

            ' Both status columns display their values through an image combo box built by
            ' Funciones.
            gcDbMinetraStatus.ColumnEdit = Funciones.GetStatusRepositoryItemImageComboBox(False)
            gcProductsStatus.ColumnEdit = Funciones.GetStatusRepositoryItemImageComboBox(False)
        Catch ex As Exception
            MessageBox.Show(String.Format("No fue posible cargar el formulario. ({0})", ex.Message))
        End Try
    End Sub

    Private Sub btSeleccionar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSeleccionar.Click

        Dim rows As DataRow()

        Try
            ' IMPORT_STATUS is a Boolean column, so the formatted filter IMPORT_STATUS=True picks
            ' the checked rows. Rows set to DBNull by MarkLocalProjects never match.
            rows = dtProjects.Select(String.Format("IMPORT_STATUS={0}", True))

            If (rows.Length = 0) Then
                MessageBox.Show("Debe seleccionar unos o todos los proyectos que desea descargar.", MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Any answer other than Yes returns with nothing started.
            If MessageBox.Show("Realmente desea iniciar el proceso de descarga e importación de datos de los proyectos seleccionados?" & Environment.NewLine & "(La aplicación quedará en pausa hasta que la descarga llegue a un punto óptimo de confiabilidad.)" & Environment.NewLine & "No se afecta los datos de la versión remota", MY_APP_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return

            ' Set here from the checked rows; the worker recounts it with the same filter before
            ' its loop.
            Me.fileProcessCount = rows.Length

            ' Runs the one-argument GetInfoProjects on a new thread. Its step events reach the
            ' two-argument overload wired in Load, whose STEP_FIN handler starts the import.
            Me.bgwDownloads.RunMethod(New Thread(Sub() Me.GetInfoProjects(Me.bgwDownloads)))

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al descargar los proyectos. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try


    End Sub
    Private Sub btnReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Try
            LoadProjects()
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al actualizar los proyectos. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub gvLocalProjects_ShownEditor(ByVal sender As Object, ByVal e As EventArgs) Handles gvLocalProjects.ShownEditor
        ' Rows whose IMPORT_STATUS is DBNull get a read-only editor, so projects already found
        ' locally cannot be checked.
        CType(sender, GridView).ActiveEditor.Properties.ReadOnly = (Me.gvLocalProjects.GetRowCellValue(Me.gvLocalProjects.FocusedRowHandle, "IMPORT_STATUS") Is DBNull.Value)
    End Sub


    Private Sub SeleccionarTodosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SeleccionarTodosToolStripMenuItem.Click

        MarkUnMarked(True)

    End Sub

    Private Sub DeseleccionarTodosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeseleccionarTodosToolStripMenuItem.Click

        MarkUnMarked(False)

    End Sub

    ''' <summary>
    ''' Sets every selectable row's check box to the given value. DBNull rows are skipped, so
    ''' already imported projects stay unselectable.
    ''' </summary>
    Private Sub MarkUnMarked(ByVal Select_ As Boolean)

        If dtProjects IsNot Nothing AndAlso dtProjects.Rows.Count > 0 Then
            For Each row As DataRow In dtProjects.Rows
                If row("IMPORT_STATUS") Is DBNull.Value Then Continue For
                row("IMPORT_STATUS") = Select_
            Next

        End If

    End Sub

#Region "Proyectos Cliente"

    ''' <summary>
    ''' Empties every list and table and resets the first* flags, then starts the worker that
    ''' refills dtProjects from the web service.
    ''' </summary>
    Public Sub LoadProjects()

        Try

            ' Must run before the worker, because STEP_LOCAL_PROJECTS appends rows to dtProjects
            ' rather than replacing it.
            ClearTables()
            bgwProjects.RunMethod(New Thread(Sub() Me.LoadProjectsCallBack(Me.bgwProjects)))

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al cargar los proyectos. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#Region "Proyectos Versión Cliente"

    ''' <summary>
    ''' Reports only through FireEvent: STEP_GET, then STEP_LOCAL_PROJECTS or STEP_NO_PROJECTS, then
    ''' STEP_CLEAR_PROJECTS and STEP_FIN. Finally adds one more STEP_CLEAR_PROJECTS.
    ''' </summary>
    Private Sub LoadProjectsCallBack(ByVal sender As CLS_BackgroundCallBack)

        Try

            ' Fired first, so the handler disables the controls and shows the loading splash
            ' before the service call.
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_GET})
            ' Both lists are kept in fields because the handler reads them on STEP_LOCAL_PROJECTS
            ' instead of receiving them in the event.
            _wsProjects = LicenseServiceProxy.GetProjects(LicenseInfo.SerialKey)

            '**Descarga proyectos serializados desde el DAT.
            _localProjects = _bllProject.DeserializeProjects

            ' An empty or Nothing list from the service reports STEP_NO_PROJECTS. The local list
            ' alone never fills the grid.
            If _wsProjects IsNot Nothing AndAlso _wsProjects.Count > 0 Then
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_LOCAL_PROJECTS})

            Else
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_NO_PROJECTS})

            End If


            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CLEAR_PROJECTS})
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_FIN})

        Catch ex As Exception
            ' On failure STEP_FIN is not sent. Only the error case turns btnReload back on, and
            ' the grid stays disabled from STEP_GET.
            If sender.CancellationPending Then
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CANCEL})

            Else
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_ERROR_GET_PROJECTS, .StrValue = String.Format("Error al cargar los proyectos. ({0})", ex.Message)})
            End If
        Finally
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CLEAR_PROJECTS})
        End Try

    End Sub

    ''' <summary>
    ''' Turns the worker's step codes into UI work. Errors and the empty case show a message,
    ''' STEP_LOCAL_PROJECTS fills the grid, STEP_GET disables the controls and shows the splash, and
    ''' STEP_FIN enables the controls again.
    ''' </summary>
    Private Sub LoadProjectsCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Try


            Select Case e.Response.StepCustom

                Case STEP_ERROR_GET_PROJECTS
                    MessageBox.Show(String.Format("{0}", e.Response.StrValue), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    btnReload.Enabled = True

                Case STEP_CANCEL
                    MessageBox.Show("Se canceló la carga de los proyectos.", MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case STEP_NO_PROJECTS
                    ' With no service projects the grid is disabled and only the reload button is
                    ' left enabled.
                    MessageBox.Show(SHOW_MESSAGE_NO_PRJOECTS, MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    dvProyectosLocales.Enabled = False
                    btnReload.Enabled = True

                Case STEP_LOCAL_PROJECTS
                    'Lista los proyectos

                    Me.dtProjects = GetRowProjects(_wsProjects)
                    ' GetRowProjects returns Me.dtProjects itself, so this renames the table
                    ' dsLocalProjects already holds. If GetRowProjects caught an error it returns
                    ' Nothing, and this line throws into the Catch below.
                    Me.dtProjects.TableName = DTB_PROJECT
                    ' Marking must follow the fill, because it selects among the rows just added.
                    Me.MarkLocalProjects(Me.dtProjects)
                    Me.dvProyectosLocales.DataSource = Me.dtProjects

                Case STEP_GET

                    EnableControls(False)
                    ctrlSplashLoadProject.Show(MESSAGE_INFO_UPLOAD, STATUS_LOADDB_FILES)

                Case STEP_CLEAR_PROJECTS

                    ctrlSplashLoadProject.Hide()

                Case STEP_FIN

                    EnableControls(True)

            End Select


        Catch ex As Exception
            MessageBox.Show(String.Format(ERROR_SHOW_MESSAGE_SHOW_PROJECTS, ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Turned off by STEP_GET of the load and download workers, and back on by their STEP_FIN or
    ''' STEP_CLEAR_PROJECTS.
    ''' </summary>
    Private Sub EnableControls(ByVal Enable_ As Boolean)

        btnReload.Enabled = Enable_
        dvProyectosLocales.Enabled = Enable_

    End Sub

    'Marca los proyectos que ya existen localmente
    Private Sub MarkLocalProjects(ByVal dt As DataTable)

        ' A local project found in the grid by Id gets IMPORT_STATUS set to DBNull, which makes
        ' its check box read-only and excludes it from every IMPORT_STATUS=True filter. Both class
        ' columns are set to 2 and a message is written.
        If Me._localProjects IsNot Nothing Then
            If Me._localProjects.Count > 0 Then
                Me._localProjects.ForEach(Sub(p As CLS_ProjectInfo)
                                              ' PROJECT_CODE is the table's primary key, so at
                                              ' most one row matches and rows(0) is that row.
                                              Dim filter As String = String.Format("PROJECT_CODE={0}", p.Id)
                                              Dim rows As DataRow() = dt.Select(filter)
                                              If rows.Length > 0 Then
                                                  rows(0)("IMPORT_STATUS") = DBNull.Value
                                                  rows(0)("DbMinetra_CLASS") = 2
                                                  rows(0)("G_CLASS") = 2
                                                  rows(0)("DbMinetra_MESSAGE") = "El proyecto ya se encuentra importado"
                                              End If
                                          End Sub)
            End If
        End If

    End Sub
#End Region

#End Region

#Region "Proyectos a Importar"

#Region "CallBack"

    ''' <summary>
    ''' Resets the per-run download state before GetInfoProjects queues anything. Resetting the
    ''' first* flags makes the next Get* call replace each queue table with a fresh clone, so
    ''' clearing rows matters only for a table whose Get* method gets no data this run. dtRelations
    ''' and dtProjects are left untouched.
    ''' </summary>
    Private Sub ClearInstance()
        groupsLoadCount = 0
        usersLoadCount = 0
        puestosLoadCount = 0
        firstGroups = True
        firstUsers = True
        firstPuestos = True
        firstRelations = True
        firstProjects = True

        If dtImportProjects IsNot Nothing Then
            dtImportProjects.Rows.Clear()
        End If
        If dtImportUsers IsNot Nothing Then
            dtImportUsers.Rows.Clear()
        End If
        If dtUsersDuplicated IsNot Nothing Then
            dtUsersDuplicated.Rows.Clear()
        End If
        If dtUsers IsNot Nothing Then
            dtUsers.Clear()
        End If
        If dtImportGroups IsNot Nothing Then
            dtImportGroups.Rows.Clear()
        End If
        If dtGroupsDuplicated IsNot Nothing Then
            dtGroupsDuplicated.Rows.Clear()
        End If
        If dtGroups IsNot Nothing Then
            dtGroups.Clear()
        End If
        If dtImportPuestos IsNot Nothing Then
            dtImportPuestos.Rows.Clear()
        End If
        If dtPuestosDuplicated IsNot Nothing Then
            dtPuestosDuplicated.Rows.Clear()
        End If
        If dtPuestos IsNot Nothing Then
            dtPuestos.Clear()
        End If
        If dtImportProducts IsNot Nothing Then
            dtImportProducts.Rows.Clear()
        End If


    End Sub
    ''' <summary>
    ''' Loads the central users, groups and positions as comparison tables. Then, for each checked
    ''' project whose server answers, it queues the project row, queues its groups, relations,
    ''' positions and users unless a queued project already uses the same password database, and
    ''' collects its products. Progress goes out through DownloadProgressUpdate.
    ''' </summary>
    Private Sub GetInfoProjects(ByVal sender As CLS_BackgroundCallBack)
        ' One ProcessStatus serves all projects, and Progress keeps growing across them. A project
        ' downloaded in full adds 0.2 five times, 1.0 in all. After two such projects Progress is
        ' 2.0, and with four checked the bar reads round(100*2.0/4) = 50.
        Dim stat As New ProcessStatus With {.TypeProcess = TypeProcess.Download, .Status = Funciones.StatusProcess.Downloading, .Message = String.Empty}
        ' Counts the checked projects visited so far. It becomes ProcessStatus.Index, the n in "n
        ' of fileProcessCount".
        Dim cont2 As Integer
        Dim connectionString As String
        Dim countSelectRows As Integer = 0
        Dim i As Integer = 0
        cont2 = 0
        Try

            ' Must run before the first* checks below and before any Get* call.
            ClearInstance()

            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_GET})

            ' The central tables are reloaded every run, so the comparison sees ids saved by
            ' earlier imports.
            dtUsers = LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetAllUsuarioDbMinetra(LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraConnectionString)

            ' This table name is what marks a row as coming from the central database. GetGroups,
            ' GetPuestos and GetUsers compare rows(0).Table.TableName with DbMinetraDataBase to
            ' tell a central match from a match among rows queued earlier in this run, so it must
            ' be set before any of them runs. The same applies to dtGroups and dtPuestos below.
            dtUsers.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase

            dtGroups = LORVAVEX.EVRERA.Classes.CLS_GROUP.GetAllGroups(LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraConnectionString)

            dtGroups.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase

            dtPuestos = LORVAVEX.EVRERA.Classes.CLS_PUESTO.GetAllPuestos(LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraConnectionString)

            dtPuestos.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase

            ' On the first run after a reset, dtImportProjects takes dtProjects' schema, including
            ' STATUSPROJECT and the PROJECT_CODE key.
            If firstProjects Then
                firstProjects = False
                dtImportProjects = dtProjects.Clone
            End If

            ' Recounted from the grid rows so the denominator matches the rows this loop will
            ' process.
            Me.fileProcessCount = Me.dtProjects.Select(String.Format("IMPORT_STATUS={0}", True)).Length

            If Me.dtProjects IsNot Nothing AndAlso Me.dtProjects.Rows.Count > 0 Then
                Dim server As String
                Dim asso As DataRow()
                Dim proyexist As DataRow()
                Dim asses1 As DataRow()

                For i = 0 To Me.dtProjects.Rows.Count - 1

                    ' Only rows checked True are processed. DBNull rows from MarkLocalProjects
                    ' fail the first test before the comparison is reached.
                    If Me.dtProjects.Rows(i)("IMPORT_STATUS") IsNot DBNull.Value AndAlso Me.dtProjects.Rows(i)("IMPORT_STATUS") = True Then

                        countSelectRows = 1
                        ' The PASSWORD* columns give the database this project's groups,
                        ' positions, users and relations are read from.
                        server = CStr(Me.dtProjects.Rows(i)("PASSWORDSERVER"))
                        Dim pas As String = CStr(Me.dtProjects.Rows(i)("PASSWORDPASSWORD"))
                        Dim nameuser As String = CStr(Me.dtProjects.Rows(i)("PASSWORDUSER"))
                        Dim dbserial As String = CStr(Me.dtProjects.Rows(i)("PASSWORDDATABASE"))

                        ' GetGroups, GetPuestos, GetUsers and GetRelations read these three
                        ' fields, and the product lookup below uses them too.
                        Me.projectName = CStr(dtProjects.AsEnumerable.ElementAtOrDefault(i)("PROJECT_NAME"))
                        Me.projectId = CStr(dtProjects.AsEnumerable.ElementAtOrDefault(i)("PROJECT_CODE"))
                        Me.projectSerial = CStr(dtProjects.AsEnumerable.ElementAtOrDefault(i)("LICENSE_SERIAL"))

                        Try
                            cont2 += 1

                            ' If the server does not answer, the whole project is skipped and the
                            ' Else branch sends a Fail report.
                            If SqlHelper.IsHostAvailable(server, 2) Then

                                With stat

                                    ' Each reachable project resets Status and MessageError on the
                                    ' shared object, so a failure reported for the previous
                                    ' project does not carry over.
                                    .Status = Funciones.StatusProcess.Downloading
                                    .ProjectName = Me.projectName
                                    .StepProcess = StepProcess.Projects
                                    .Progress += 0.2
                                    .Index = cont2
                                    .ProjectId = CInt(Me.projectId)
                                    .MessageError = String.Empty

                                End With

                                Me.DownloadProgressUpdate(stat)

                                connectionString = SqlHelper.BuildSQLConnectionString(server, nameuser, pas, dbserial)
                                ' Stored in the global CONFIG as well as used by the calls below.
                                LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString = connectionString
                                countSelectRows += 1

                                ' Projects that share a password database and server with one
                                ' already queued use the queued one's data. If projects 10 and 11
                                ' both point at database D on server S, 10 downloads its groups,
                                ' relations, positions and users and is marked STATUS_PROJECT_NEW.
                                ' 11 is then queued with STATUS_PROJECT_EXIST and adds 0.8 to
                                ' Progress at once.
                                Dim asses As String = String.Format("PASSWORDDATABASE = '{0}' and PASSWORDSERVER='{1}'", dtProjects.Rows(i)("PASSWORDDATABASE"), dtProjects.Rows(i)("PASSWORDSERVER"))

                                asso = dtImportProjects.Select(asses)
                                dtImportProjects.Select(String.Format("PROJECT_CODE={0}", dtProjects.Rows(i)("PROJECT_CODE")))

                                If asso IsNot Nothing AndAlso asso.Length > 0 Then
                                    With stat
                                        .Progress += 0.8
                                    End With

                                    Me.DownloadProgressUpdate(stat)
                                    ' The project row is still queued, although its groups and
                                    ' users are not downloaded again.
                                    dtImportProjects.ImportRow(dtProjects.AsEnumerable.ElementAtOrDefault(i))
                                    proyexist = dtImportProjects.Select(String.Format("PROJECT_CODE={0}", dtProjects.Rows(i)("PROJECT_CODE")))
                                    If proyexist.Length > 0 Then
                                        proyexist(0)("STATUSPROJECT") = STATUS_PROJECT_EXIST
                                    End If

                                Else

                                    ' Each Get* call compares the source rows with the central
                                    ' tables and with rows queued earlier in this run, and queues
                                    ' only the unmatched ones.
                                    Dim exist As Boolean = Me.GetGroups(LORVAVEX.EVRERA.Classes.CLS_GROUP.GetAllGroups(connectionString))

                                    With stat
                                        .Progress += 0.2
                                    End With

                                    Me.DownloadProgressUpdate(stat)

                                    Me.GetRelations(LORVAVEX.EVRERA.Classes.CLS_GROUP.GetAllRelations(connectionString))
                                    Me.GetPuestos(LORVAVEX.EVRERA.Classes.CLS_PUESTO.GetAllPuestos(connectionString))

                                    With stat
                                        .Progress += 0.2
                                    End With

                                    Me.DownloadProgressUpdate(stat)
                                    Me.GetUsers(LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetAllUsuario_(connectionString))

                                    With stat
                                        .Progress += 0.2
                                    End With

                                    Me.DownloadProgressUpdate(stat)

                                    ' The project row is queued after its groups and users, then
                                    ' looked up by PROJECT_CODE so STATUSPROJECT is set on the
                                    ' queued copy.
                                    dtImportProjects.ImportRow(dtProjects.AsEnumerable.ElementAtOrDefault(i))

                                    asses1 = dtImportProjects.Select(String.Format("PROJECT_CODE={0}", dtProjects.Rows(i)("PROJECT_CODE")))

                                    If asses1.Length > 0 Then asses1(0)("STATUSPROJECT") = STATUS_PROJECT_NEW

                                End If

                                ' Product failures stay inside this Try: they are written to the
                                ' console, and the project still gets its product progress below.
                                Try

                                    Me._products = CLS_ProductsProcess.GetProducts(New CLS_ProjectInfo With {.Id = CInt(Me.projectId), .LicenseSerial = Me.projectSerial})

                                    ' The EBOOK* columns and this project's serial are written to
                                    ' the global CONFIG just before the satellite lookup.
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.DbSystem = CStr(Me.dtProjects.AsEnumerable.ElementAtOrDefault(i)("EBOOKDATABASE"))
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.Username = CStr(Me.dtProjects.AsEnumerable.ElementAtOrDefault(i)("EBOOKUSER"))
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.Server = CStr(Me.dtProjects.AsEnumerable.ElementAtOrDefault(i)("EBOOKSERVER"))
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.Password = CStr(Me.dtProjects.AsEnumerable.ElementAtOrDefault(i)("EBOOKPASSWORD"))
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.LicenseSerial = Me.projectSerial

                                    If SqlHelper.IsHostAvailable(LORVAVEX.EVRERA.GLOBAL.CONFIG.Server, 5) Then

                                        ' Each satellite whose ProgramCode matches a product Name
                                        ' in _products becomes a row of dtImportProducts.
                                        Dim ss As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = New CLS_SatelliteBAL().GetSatellites

                                        Me.AddProducts(ss, CInt(Me.projectId), Me.projectName)

                                    End If
                                Catch ex As Exception
                                    Console.WriteLine("No se encontró un arreglo de productos. " & ex.Message)

                                End Try

                                ' The product stage is reported whether or not any products were
                                ' found.
                                With stat
                                    .Progress += 0.2
                                    .StepProcess = StepProcess.Products
                                End With
                                Me.DownloadProgressUpdate(stat)

                            Else
                                ' Progress is set, not added, to this project's index. If the
                                ' third visited project fails here, Progress becomes 3, the value
                                ' a full download of the first three would reach.
                                stat.Status = Funciones.StatusProcess.Fail
                                stat.Index = cont2
                                stat.Progress = cont2
                                stat.ProjectId = CInt(Me.projectId)
                                stat.MessageError = "No fue posible establecer la conexión con la Base de datos de este proyecto."
                                Me.DownloadProgressUpdate(stat)
                            End If

                        Catch ex As Exception
                            With stat
                                .Status = Funciones.StatusProcess.Fail
                                .Index = cont2
                                ' Rounds up to the end of this project's share. A value of 2.4
                                ' reached during the third project becomes 3.
                                .Progress = Math.Ceiling(.Progress)
                                .ProjectId = CInt(Me.projectId)
                                .MessageError = String.Format("Nombre del Proyecto: {0}", ex.Message)
                            End With
                            Me.DownloadProgressUpdate(stat)

                        End Try

                    End If

                Next

                ' Fired only when dtProjects has rows. Its handler starts the import when
                ' dtImportProjects has queued rows.
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_FIN})

            End If


        Catch ex As Exception

            If sender.CancellationPending Then
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CANCEL})
            Else

                With stat
                    .Status = Funciones.StatusProcess.Fail
                    .Index = cont2
                    .Progress = Math.Ceiling(.Progress)
                    .ProjectId = CInt(Me.projectId)
                    .MessageError = String.Format("Nombre del Proyecto: {0}", ex.Message)
                End With
                ' The outer Catch covers failures outside one project, such as loading the central
                ' tables, and sends one STEP_ERROR_GET_PROJECTS.
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_ERROR_GET_PROJECTS, .StrValue = stat.MessageError})
            End If


        Finally
            ' Also fires after STEP_FIN, so the handler hides the splash and enables the controls
            ' a second time.
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CLEAR_PROJECTS})
        End Try

    End Sub

    ''' <summary>
    ''' Handles the download worker's step codes. Progress reports update the splash text, the bar
    ''' and the status cells of the project's grid row. STEP_FIN starts the import worker.
    ''' </summary>
    Private Sub GetInfoProjects(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Dim status As ProcessStatus
        Dim rowsStatus As DataRow()
        Dim row As DataRow
        Dim stepFile As StepProcess

        Try

            Select Case e.Response.StepCustom

                Case STEP_ERROR_GET_PROJECTS
                    MessageBox.Show(String.Format("{0}", e.Response.StrValue), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case STEP_PROJECT_RESPONSE

                    status = TryCast(e.Response.Obj, ProcessStatus)
                    ' status.ProjectId is the CInt of PROJECT_CODE, and PROJECT_CODE is the
                    ' primary key, so this finds that project's single row.
                    rowsStatus = dtProjects.Select(String.Format("PROJECT_CODE={0}", status.ProjectId))
                    If rowsStatus Is Nothing Then Exit Sub

                    If rowsStatus.Length > 0 Then

                        row = rowsStatus(0)

                        ' Index counts the visited checked projects, for example "2 of 3".
                        Me.ctrlSplashDownload.SetDescription(String.Format(MESSAGE_PROCESS, status.Index, Me.fileProcessCount))
                        ' The bar shows a percentage of all checked projects. With
                        ' fileProcessCount 3 and Progress 1.4, it shows round(140/3) = 47.
                        ' Math.Max keeps a count of zero from dividing by zero.
                        Me.ctrlSplashDownload.SetProgressValue(CInt(Math.Round((100 * status.Progress) / Math.Max(1, Me.fileProcessCount))))

                        ' Without an error, only the Projects and Products stages touch the row.
                        ' An error marks both status columns with the failure message.
                        If String.IsNullOrWhiteSpace(status.MessageError) Then
                            stepFile = status.StepProcess
                            Select Case stepFile

                                Case StepProcess.Projects

                                    Me.SetRowStatus(row, gcDbMinetraStatus.FieldName, status, False)

                                Case StepProcess.Products
                                    Me.SetRowStatus(row, gcProductsStatus.FieldName, status, False)


                            End Select
                        Else
                            Me.SetRowStatus(row, gcDbMinetraStatus.FieldName, status, False)
                            Me.SetRowStatus(row, gcProductsStatus.FieldName, status, False)

                        End If


                    End If

                Case STEP_CANCEL
                    MessageBox.Show(STEP_CANCEL_MESSAGE, MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case STEP_GET

                    EnableControls(False)
                    Me.ctrlSplashDownload.SetProgressValue(0)
                    Me.ctrlSplashDownload.SetDescription(String.Format(MESSAGE_INFO_DOWNLOAD_PROJECTS, e.Response.StrValue, e.Response.IntValue + 1, Me.fileProcessCount))
                    Me.ctrlSplashDownload.Show()

                Case STEP_CLEAR_PROJECTS

                    ctrlSplashDownload.Hide()
                    EnableControls(True)

                Case STEP_FIN

                    ' The import starts from this handler, so it begins only after the download
                    ' loop has finished queuing.
                    ctrlSplashDownload.Hide()

                    If Me.dtImportProjects IsNot Nothing AndAlso Me.dtImportProjects.Rows.Count > 0 Then
                        Me.bgwImports.RunMethod(New Thread(Sub() Me.ImportProjectsGeneric(Me.bgwImports)))
                    End If
                    EnableControls(True)

            End Select


        Catch ex As Exception
            MessageBox.Show(String.Format(MESSAGE_ERROR_GET_INFO, ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the bookkeeping columns the import needs. It must be called once per freshly downloaded
    ''' table, because adding IMPORT_INDEX, PROJECTNAME or DbMinetra_CLASS a second time throws.
    ''' IDDBMINETRA is added only when absent. IMPORT_INDEX has no type given, so it holds strings.
    ''' </summary>
    Private Sub AddImportColumns(ByRef dt As DataTable, ByVal addProject As Boolean)

        dt.Columns.Add("IMPORT_INDEX")
        If addProject Then
            dt.Columns.Add("PROJECT_ID", GetType(Integer))
        End If
        dt.Columns.Add("PROJECTNAME", GetType(String))
        dt.Columns.Add("DbMinetra_CLASS", GetType(Integer))
        If Not dt.Columns.Contains("IDDBMINETRA") Then
            dt.Columns.Add("IDDBMINETRA", GetType(Integer))
        End If

    End Sub

    ''' <summary>
    ''' Sorts a project's groups into new ones and collisions, matching by IDGROUP and GROUPNAME. An
    ''' unmatched group gets the next IMPORT_INDEX and is queued in dtImportGroups. A match whose
    ''' IDGROUP is not 1 goes to dtGroupsDuplicated; a match on group 1 drops the incoming row.
    ''' Returns True when any collision was recorded.
    ''' </summary>
    Private Function GetGroups(ByVal dt As DataTable) As Boolean
        Dim row As DataRow
        Dim filter As String
        Dim exist As Boolean

        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            ' Columns are added before the clone, so the queue and duplicate tables also get
            ' IMPORT_INDEX, PROJECT_ID, PROJECTNAME, DbMinetra_CLASS and IDDBMINETRA.
            Me.AddImportColumns(dt, True)
            If Me.firstGroups Then
                Me.firstGroups = False
                Me.dtImportGroups = dt.Clone
                Me.dtGroupsDuplicated = dt.Clone
            End If

            For Each row In dt.Rows
                ' Rows are stamped with the project before matching, so the queue and duplicate
                ' tables both show which project each row came from.
                row("PROJECTNAME") = Me.projectName
                row("PROJECT_ID") = Me.projectId
                ' Single quotes in the name are doubled so the filter expression stays valid;
                ' Ops'Team becomes Ops''Team.
                filter = String.Format("IDGROUP={0} AND GROUPNAME='{1}'", row("IDGROUP"), row("GROUPNAME").ToString().Replace("'", "''"))

                Dim rows As DataRow() = Me.dtGroups.Select(filter)
                ' Central groups come first, and the queue is searched only when the central table
                ' has no match. A group already queued by an earlier project of the run therefore
                ' also counts as a collision.
                If rows.Length = 0 Then rows = Me.dtImportGroups.Select(filter)

                If rows.Length > 0 Then
                    If Not rows(0)("IDGROUP") = "1" Then
                        ' On a match, every matching row is copied to the duplicate table flagged
                        ' "Existente", with IDDBMINETRA taken from its ID. The incoming row is
                        ' then added after them, so each existing row sits next to the row that
                        ' collided with it.
                        For Each existing As DataRow In rows
                            If rows(0).Table.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase Then
                                ' Central rows need these two columns before IDDBMINETRA and
                                ' PROJECTNAME can be written. Queued rows already have them from
                                ' AddImportColumns.
                                If Not Me.dtGroups.Columns.Contains("IDDBMINETRA") Then
                                    Me.dtGroups.Columns.Add("IDDBMINETRA", GetType(Integer))
                                    Me.dtGroups.Columns.Add("PROJECTNAME", GetType(String))
                                End If
                                existing("IDDBMINETRA") = existing("ID")
                                existing("PROJECTNAME") = "Existente"
                            ElseIf Me.dtImportGroups.Columns.Contains("ID") Then
                                existing("IDDBMINETRA") = existing("ID")
                                existing("PROJECTNAME") = "Existente"
                            End If
                            Me.dtGroupsDuplicated.ImportRow(existing)
                            exist = True
                        Next
                        Me.dtGroupsDuplicated.ImportRow(row)
                    End If
                Else
                    ' Only unmatched rows get an index, so IMPORT_INDEX runs 1, 2, 3 and on over
                    ' the queued groups of every project in the run.
                    Me.groupsLoadCount += 1
                    row("IMPORT_INDEX") = Me.groupsLoadCount
                    Me.dtImportGroups.ImportRow(row)
                End If
            Next
        End If

        Return exist
    End Function

    ''' <summary>
    ''' Works like GetGroups but matches positions by CVEPUESTO alone. A match is recorded as a
    ''' collision only when NAMEPUESTO differs and the key is not 0; otherwise the incoming row is
    ''' dropped. Key A1 named Jefe both centrally and in the project is skipped, while Jefe against
    ''' Gerente adds both rows to dtPuestosDuplicated.
    ''' </summary>
    Private Function GetPuestos(ByVal dt As DataTable) As Boolean
        Dim row As DataRow
        Dim filter As String
        Dim exist As Boolean

        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Me.AddImportColumns(dt, True)
            If Me.firstPuestos Then
                Me.firstPuestos = False
                Me.dtImportPuestos = dt.Clone
                Me.dtPuestosDuplicated = dt.Clone
            End If

            For Each row In dt.Rows
                row("PROJECTNAME") = Me.projectName
                row("PROJECT_ID") = Me.projectId
                filter = String.Format("CVEPUESTO='{0}'", row("CVEPUESTO"))

                Dim rows As DataRow() = Me.dtPuestos.Select(filter)
                ' The queue is searched only when no central position has this key.
                If rows.Length = 0 Then rows = Me.dtImportPuestos.Select(filter)

                If rows IsNot Nothing AndAlso rows.Length > 0 Then
                    ' The name test comes first: equal names drop the row even when the key is 0.
                    If Not rows(0)("NAMEPUESTO") = row("NAMEPUESTO") AndAlso Not rows(0)("CVEPUESTO") = "0" Then
                        For Each existing As DataRow In rows
                            If rows(0).Table.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase Then
                                If Not Me.dtPuestos.Columns.Contains("IDDBMINETRA") Then
                                    Me.dtPuestos.Columns.Add("IDDBMINETRA", GetType(Integer))
                                    Me.dtPuestos.Columns.Add("PROJECTNAME", GetType(String))
                                End If
                                existing("IDDBMINETRA") = existing("ID")
                                existing("PROJECTNAME") = "Existente"
                            ElseIf Me.dtImportPuestos.Columns.Contains("ID") Then
                                existing("IDDBMINETRA") = existing("ID")
                                existing("PROJECTNAME") = "Existente"
                            End If
                            Me.dtPuestosDuplicated.ImportRow(existing)
                            exist = True
                        Next
                        Me.dtPuestosDuplicated.ImportRow(row)
                    End If
                Else
                    Me.puestosLoadCount += 1
                    row("IMPORT_INDEX") = Me.puestosLoadCount
                    Me.dtImportPuestos.ImportRow(row)
                End If
            Next
        End If

        Return exist
    End Function

    ''' <summary>
    ''' Copies every relation row of the project into dtRelations, tagged with the current project's
    ''' id and name. No matching is done, and the returned flag is never set.
    ''' </summary>
    Private Function GetRelations(ByVal dt As DataTable) As Boolean
        Dim exist As Boolean

        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            ' These columns have no type, so PROJECT_ID holds the id as a string. The user step
            ' therefore quotes it in its filter as PROJECT_ID='{1}'.
            dt.Columns.Add("PROJECT_ID")
            dt.Columns.Add("PROJECTNAME")
            If Me.firstRelations Then
                Me.firstRelations = False
                Me.dtRelations = dt.Clone
            End If

            For Each row As DataRow In dt.Rows
                row("PROJECTNAME") = Me.projectName
                row("PROJECT_ID") = Me.projectId
                Me.dtRelations.ImportRow(row)
            Next

            ' Any relation row still without a PROJECT_ID takes the current project's id.
            For Each row As DataRow In Me.dtRelations.Rows
                If row("PROJECT_ID") Is DBNull.Value Then
                    row("PROJECT_ID") = Me.projectId
                End If
            Next
        End If

        Return exist
    End Function

    ''' <summary>
    ''' Works like GetGroups for users, keyed by LOGIN. A match counts as a collision only when its
    ''' login is neither admin nor administrador and its USERNAME differs from the incoming one;
    ''' otherwise the incoming row is dropped. Errors are shown in a message box and the result
    ''' gathered so far is returned.
    ''' </summary>
    Private Function GetUsers(ByVal dt As DataTable) As Boolean
        Dim row As DataRow
        Dim rows As DataRow()
        Dim filter As String
        Dim exist As Boolean

        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            Me.AddImportColumns(dt, True)
            Try
                If Me.firstUsers Then
                    Me.firstUsers = False
                    Me.dtImportUsers = dt.Clone
                    Me.dtUsersDuplicated = dt.Clone
                    ' On the first call the central user table also gets the bookkeeping columns,
                    ' without PROJECT_ID, so colliding central rows can take IDDBMINETRA and
                    ' PROJECTNAME.
                    Me.AddImportColumns(Me.dtUsers, False)
                End If

                For Each row In dt.Rows
                    Call New CLS_ProjectPermit().GetProjectPermitions(CStr(row("LOGIN")))
                    row("PROJECTNAME") = Me.projectName
                    row("PROJECT_ID") = Me.projectId
                    ' The incoming USERNAME is lowercased before the comparison below, and stored
                    ' that way in the queue and the duplicate table.
                    row("USERNAME") = row("USERNAME").ToString().ToLower()
                    filter = String.Format("LOGIN='{0}'", row("LOGIN").ToString().Replace("'", "''"))

                    ' Central users are searched first, then users queued by earlier projects of
                    ' this run.
                    rows = Me.dtUsers.Select(filter)
                    If rows.Length = 0 Then rows = Me.dtImportUsers.Select(filter)

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        Dim login As String = CStr(rows(0)("LOGIN"))
                        If Not (login = "admin" Or login = "administrador") AndAlso Not rows(0)("USERNAME") = row("USERNAME") Then
                            For Each existing As DataRow In rows
                                If rows(0).Table.TableName = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase Then
                                    If Not Me.dtUsers.Columns.Contains("IDDBMINETRA") Then
                                        Me.dtUsers.Columns.Add("IDDBMINETRA", GetType(Integer))
                                        Me.dtUsers.Columns.Add("PROJECTNAME", GetType(String))
                                    End If
                                    existing("IDDBMINETRA") = existing("ID")
                                    existing("PROJECTNAME") = "Existente"
                                ElseIf Me.dtImportUsers.Columns.Contains("ID") Then
                                    existing("IDDBMINETRA") = existing("ID")
                                    existing("PROJECTNAME") = "Existente"
                                End If
                                Me.dtUsersDuplicated.ImportRow(existing)
                                exist = True
                            Next
                            Me.dtUsersDuplicated.ImportRow(row)
                        End If
                    Else
                        Me.usersLoadCount += 1
                        ' Only unmatched users are numbered and queued.
                        row("IMPORT_INDEX") = Me.usersLoadCount
                        Me.dtImportUsers.ImportRow(row)
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(String.Format("Error al obtener los usuarios. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If

        Return exist
    End Function

    ''' <summary>
    ''' Builds the grid's project table. IMPORT_STATUS is Boolean, G_CLASS and DbMinetra_CLASS are
    ''' Integer, and every other column holds strings.
    ''' </summary>
    Private Sub CreateColumns()

        dtProjects = New DataTable
        dtProjects.Columns.Add("IMPORT_STATUS", GetType(Boolean))
        dtProjects.Columns.Add("ID")
        dtProjects.Columns.Add("PROJECT_NAME")
        dtProjects.Columns.Add("PROJECT_KEY")
        dtProjects.Columns.Add("PROJECT_CODE")
        dtProjects.Columns.Add("CREATION_DATE")
        dtProjects.Columns.Add("EBOOKDATABASE")
        dtProjects.Columns.Add("EBOOKPASSWORD")
        dtProjects.Columns.Add("EBOOKSERVER")
        dtProjects.Columns.Add("EBOOKUSER")
        dtProjects.Columns.Add("WELRAVIADATABASE")
        dtProjects.Columns.Add("WELRAVIAPASSWORD")
        dtProjects.Columns.Add("WELRAVIASERVER")
        dtProjects.Columns.Add("WELRAVIAUSER")
        dtProjects.Columns.Add("PASSWORDDATABASE")
        dtProjects.Columns.Add("PASSWORDPASSWORD")
        dtProjects.Columns.Add("PASSWORDSERVER")
        dtProjects.Columns.Add("PASSWORDUSER")
        dtProjects.Columns.Add("MINETRADATABASE")
        dtProjects.Columns.Add("MINETRAPASSWORD")
        dtProjects.Columns.Add("MINETRASERVER")
        dtProjects.Columns.Add("MINETRAUSER")
        dtProjects.Columns.Add("LICENSE_TITULAR_KEY")
        dtProjects.Columns.Add("LICENSE_SERIAL")
        dtProjects.Columns.Add("LICENSE_Consecutivo")
        dtProjects.Columns.Add("EXE_Version")
        dtProjects.Columns.Add("G_CLASS", GetType(Integer))
        dtProjects.Columns.Add("DbMinetra_CLASS", GetType(Integer))
        dtProjects.Columns.Add("DbMinetra_MESSAGE")
        dtProjects.Columns.Add("STATUSPROJECT")

        ' With PROJECT_CODE as the key, a Select by PROJECT_CODE returns at most one row, and
        ' Rows.Add rejects a second row for the same project.
        Dim pk As DataColumn() = New DataColumn() {Me.dtProjects.Columns("PROJECT_CODE")}
        Me.dtProjects.PrimaryKey = pk

    End Sub

    ''' <summary>
    ''' Appends one unchecked row per service project to Me.dtProjects and returns that same table.
    ''' A repeated Id violates the PROJECT_CODE key; the Catch then shows a message and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function GetRowProjects(ByVal list As List(Of CLS_ProjectInfo)) As DataTable
        Dim row As DataRow
        Dim project As CLS_ProjectInfo

        Try

            If dtProjects Is Nothing Then CreateColumns()

            For Each project In list

                row = Me.dtProjects.NewRow
                With row
                    ' New rows start unchecked, with both class columns empty and an empty
                    ' message. MarkLocalProjects may change them afterwards.
                    .Item("IMPORT_STATUS") = False
                    .Item("ID") = 0
                    .Item("PROJECT_CODE") = project.Id
                    .Item("PROJECT_KEY") = project.ProjectKey
                    .Item("PROJECT_NAME") = project.ConfigurationName
                    .Item("CREATION_DATE") = project.CreationDate
                    .Item("EBOOKDATABASE") = project.EbookDatabase
                    .Item("EBOOKPASSWORD") = project.EbookPassword
                    .Item("EBOOKSERVER") = project.EbookServer
                    .Item("EBOOKUSER") = project.EbookUser
                    .Item("WELRAVIADATABASE") = project.WelraviaDatabase
                    .Item("WELRAVIAPASSWORD") = project.WelraviaPassword
                    .Item("WELRAVIASERVER") = project.WelraviaServer
                    .Item("WELRAVIAUSER") = project.WelraviaUser
                    .Item("PASSWORDDATABASE") = project.PasswordDatabase
                    .Item("PASSWORDPASSWORD") = project.PasswordPassword
                    .Item("PASSWORDSERVER") = project.PasswordServer
                    .Item("PASSWORDUSER") = project.PasswordUser
                    .Item("MINETRADATABASE") = project.MinetraDatabase
                    .Item("MINETRAPASSWORD") = project.MinetraPassword
                    .Item("MINETRASERVER") = project.MinetraServer
                    .Item("MINETRAUSER") = project.MinetraUser
                    .Item("LICENSE_TITULAR_KEY") = project.LicenseObjectId
                    .Item("LICENSE_SERIAL") = project.LicenseSerial
                    .Item("LICENSE_Consecutivo") = project.Consecutivo
                    .Item("EXE_Version") = project.Exe_Version
                    .Item("G_CLASS") = DBNull.Value
                    .Item("DbMinetra_CLASS") = DBNull.Value
                    .Item("DbMinetra_MESSAGE") = String.Empty
                End With

                Me.dtProjects.Rows.Add(row)
            Next

            Return Me.dtProjects

        Catch ex As Exception
            MessageBox.Show(String.Format(MESSAGE_GET_PROJECTS, ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Replaces dtImportProducts with a new table of typed product columns. AddProducts fills it,
    ''' and the import writes STATUS and IDDBMINETRA back into it.
    ''' </summary>
    Private Sub CreateProductsColumns()

        Me.dtImportProducts = New DataTable

        Me.dtImportProducts.Columns.Add("IDDBMINETRA", GetType(Integer))
        Me.dtImportProducts.Columns.Add("STATUS", GetType(Integer))
        Me.dtImportProducts.Columns.Add("PROJECT_CODE", GetType(String))
        Me.dtImportProducts.Columns.Add("PROJECT_NAME", GetType(String))
        Me.dtImportProducts.Columns.Add("PRODUCT_ID", GetType(Integer))
        Me.dtImportProducts.Columns.Add("Name", GetType(String))
        Me.dtImportProducts.Columns.Add("PRODUCT_VERSION", GetType(String))
        Me.dtImportProducts.Columns.Add("FullVersion", GetType(String))
        Me.dtImportProducts.Columns.Add("InternalId", GetType(String))
        Me.dtImportProducts.Columns.Add("ProgramCode", GetType(String))
        Me.dtImportProducts.Columns.Add("SerialKey", GetType(String))
        Me.dtImportProducts.Columns.Add("PRODUCT_EXPIRATION_DATE", GetType(String))
        Me.dtImportProducts.Columns.Add("PRODUCT_CREATION_DATE", GetType(String))
        Me.dtImportProducts.Columns.Add("PRODUCT_SERIAL_KEY", GetType(String))

    End Sub

    ''' <summary>
    ''' Joins the project's satellites to _products. A satellite whose ProgramCode equals a
    ''' product's Name yields one row with STATUS 0 and the project code and name. The row also gets
    ''' the satellite's version, dates and serial key, and the product's version, ids and serial
    ''' key. Satellites with no match are skipped. If _products is Nothing, the Where call throws
    ''' and the Catch shows a message.
    ''' </summary>
    Private Sub AddProducts(ByVal listsass As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo), ByVal CodeProject As Integer, ByVal nameProject As String)
        Dim dr As DataRow
        ' Declared As Object, so Name, FullVersion and the other members below are resolved late,
        ' at run time.
        Dim ProductsVersion As Object

        Try

            If dtImportProducts Is Nothing Then

                CreateProductsColumns()

            End If

            For Each pr As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In listsass

                ' The row is added only at the end of the loop body, so a skipped satellite's row
                ' is never added to the table.
                dr = dtImportProducts.NewRow

                ' When several products share the Name, FirstOrDefault takes the first.
                ProductsVersion = _products.Where(Function(p) p.Name = pr.ProgramCode).FirstOrDefault()

                If ProductsVersion Is Nothing Then Continue For

                With dr
                    .Item("STATUS") = 0
                    .Item("PROJECT_CODE") = CodeProject
                    .Item("PROJECT_NAME") = nameProject
                    .Item("Name") = ProductsVersion.Name
                    ' An empty satellite version falls back to VERSION_DEFAULT.
                    .Item("PRODUCT_VERSION") = If(String.IsNullOrEmpty(pr.Version), VERSION_DEFAULT, pr.Version)
                    .Item("FullVersion") = ProductsVersion.FullVersion
                    .Item("InternalId") = ProductsVersion.InternalId
                    .Item("ProgramCode") = ProductsVersion.ProgramCode
                    .Item("SerialKey") = ProductsVersion.SerialKey
                    .Item("PRODUCT_EXPIRATION_DATE") = pr.ExpirationDate
                    .Item("PRODUCT_SERIAL_KEY") = pr.SerialKey
                    .Item("PRODUCT_CREATION_DATE") = pr.CreationDate

                End With

                dtImportProducts.Rows.Add(dr)
            Next

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al importar los proyectos. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub


#End Region


#Region "Migrar Version Remota"

    ''' <summary>
    ''' Saves each queued project, then its own queued groups, positions, users and products,
    ''' selected by PROJECT_ID or PROJECT_CODE. New central ids are written back into
    ''' DbMinetra_CLASS, or into IDDBMINETRA for products, so later steps can resolve references. A
    ''' failure in one project shows a message and the loop goes on with the next.
    ''' </summary>
    Private Sub ImportProjectsGeneric(ByVal sender As CLS_BackgroundCallBack)
        Dim stat As ProcessStatus
        Dim indexproject As Integer
        Dim customProject As CLS_Project
        Dim idproject As Integer
        Dim row As DataRow
        Dim rowsStatus As DataRow()

        Try

            indexproject = 0
            Dim conn As New Service
            customProject = New CLS_Project

            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_GET})

            ' A queue that was never created jumps to the message in the Else branch.
            If dtImportProjects Is Nothing Then GoTo finProcess

            If dtImportProjects.Rows.Count > 0 Then

                ' During the import the splash counts queued projects rather than checked ones.
                Me.fileProcessCount = dtImportProjects.Rows.Count

                ' A fully imported project adds 0.2 five times. With 2 queued projects, the bar
                ' reads 50 after the first and 100 after the second.
                stat = New ProcessStatus With {.TypeProcess = TypeProcess.Import, .Message = String.Empty, .MessageError = String.Empty, .Progress = 0D}

                For Each row In Me.dtImportProjects.Rows

                    Try

                        indexproject += 1

                        Me._projectInfo = customProject.GetEntityObject(row)

                        'InsertProject

                        With stat
                            ' Every stage reports through ImportProgressUpdate, but the grid row
                            ' changes only for the Projects and Products stages.
                            .Status = Funciones.StatusProcess.Processing
                            .ProjectName = Me._projectInfo.ConfigurationName
                            .StepProcess = StepProcess.Projects
                            .Index = indexproject
                            .ProjectId = Me._projectInfo.Id
                            .MessageError = String.Empty
                        End With

                        Me.ImportProgressUpdate(stat)

                        If Me._projectInfo IsNot Nothing Then

                            Me._projectInfo.MinetraDatabase = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraDataBase
                            Me._projectInfo.MinetraPassword = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraPassword
                            Me._projectInfo.MinetraServer = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraServer
                            Me._projectInfo.MinetraUser = LORVAVEX.EVRERA.GLOBAL.CONFIG_CORP.DbMinetraUser
                            ' Before the save, the Minetra connection fields are replaced with
                            ' the central database settings.
                            idproject = customProject.SaveProjectsLocal(Me._projectInfo, Me.projectSerial)

                            ' Only a positive id from the local save is copied into Consecutivo,
                            ' sent through SaveProjectsWS and written into the row's
                            ' DbMinetra_CLASS.
                            If idproject > 0 Then

                                Me._projectInfo.Consecutivo = idproject

                                customProject.SaveProjectsWS(Me._projectInfo)

                                row("DbMinetra_CLASS") = idproject

                            End If

                        End If

                        ' A project whose Consecutivo is not positive gets no further steps and no
                        ' more progress.
                        If Me._projectInfo.Consecutivo > 0 Then


                            With stat
                                .Status = Funciones.StatusProcess.Success
                                .StepProcess = StepProcess.Projects
                                .Progress += 0.2
                            End With

                            Me.ImportProgressUpdate(stat)

                            ' Groups and positions are saved before users because each user row
                            ' takes its group and position ids from the DbMinetra_CLASS values
                            ' written into the queued group and position rows.
                            If Me.dtImportGroups IsNot Nothing AndAlso Me.dtImportGroups.Rows.Count > 0 Then
                                ' Only this project's groups are saved here. A save that throws
                                ' writes 0, and one that returns no positive id leaves the cell as
                                ' it was. The user step reads both as no id.
                                rowsStatus = Me.dtImportGroups.Select(String.Format("PROJECT_ID={0}", Me._projectInfo.Id))
                                If rowsStatus IsNot Nothing AndAlso rowsStatus.Count > 0 Then
                                    For Each r As DataRow In rowsStatus
                                        If r("PROJECT_ID") = Me._projectInfo.Id Then
                                            Try

                                                Dim ig As Integer = LORVAVEX.EVRERA.Classes.CLS_GROUP.GetEntityObject(r).SaveInDbMinetra(Me._projectInfo.Id, Me._projectInfo.LicenseSerial)

                                                If ig > 0 Then
                                                    r("DbMinetra_CLASS") = ig
                                                End If
                                            Catch ex As Exception
                                                r("DbMinetra_CLASS") = 0
                                            End Try
                                        End If

                                    Next


                                End If
                            End If

                            With stat
                                .Status = Funciones.StatusProcess.Success
                                .StepProcess = StepProcess.Groups
                                .Progress += 0.2
                            End With
                            Me.ImportProgressUpdate(stat)

                            If Me.dtImportPuestos IsNot Nothing AndAlso Me.dtImportPuestos.Rows.Count > 0 Then
                                rowsStatus = Me.dtImportPuestos.Select(String.Format("PROJECT_ID={0}", Me._projectInfo.Id))
                                If rowsStatus.Length > 0 Then

                                    For Each r As DataRow In rowsStatus

                                        Try
                                            ' Positions follow the same rule: a positive id is
                                            ' stored and an exception writes 0.
                                            Dim idpuesto As Integer = LORVAVEX.EVRERA.Classes.CLS_PUESTO.GetEntityObject(r).SaveInDbMinetra(Me.projectSerial)
                                            If idpuesto > 0 Then r("DbMinetra_CLASS") = idpuesto
                                        Catch ex As Exception
                                            r("DbMinetra_CLASS") = 0
                                        End Try


                                    Next
                                End If
                            End If

                            With stat
                                .Status = Funciones.StatusProcess.Success
                                ' StepProcess.Puess marks the positions stage.
                                .StepProcess = StepProcess.Puess
                                .Progress += 0.2
                            End With
                            Me.ImportProgressUpdate(stat)

                            If Me.dtImportUsers IsNot Nothing AndAlso Me.dtImportUsers.Rows.Count > 0 Then

                                rowsStatus = Me.dtImportUsers.Select(String.Format("PROJECT_ID={0}", Me._projectInfo.Id))

                                For Each r As DataRow In rowsStatus

                                    Dim task = LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetEntityObject(r)

                                    ' dtRelations stores PROJECT_ID as a string, hence the quotes
                                    ' around it.
                                    Dim assoc As String = String.Format("IDOPERATOR = '{0}' and PROJECT_ID='{1}'", r("IDDBMINETRA"), r("PROJECT_ID"))
                                    Dim dtrelacions As DataRow() = Me.dtRelations.Select(assoc)
                                    Dim dtAssociat As String = String.Format("IDGROUP={0}", r("IDGROUP"))
                                    Dim dtassocia As DataRow() = Me.dtGroups.Select(dtAssociat)


                                    ' A central group with the user's IDGROUP gives its ID.
                                    ' Otherwise a queued group with that IDGROUP gives its
                                    ' DbMinetra_CLASS if positive, or leaves GroupId as
                                    ' GetEntityObject set it. If no group is found at all, GroupId
                                    ' becomes 1. For example, IDGROUP 7, absent centrally but
                                    ' queued and saved as 105, gives 105.
                                    If dtassocia.Length > 0 Then
                                        task.GroupId = CInt(dtassocia(0)("ID"))

                                    Else
                                        Dim asso1 As DataRow() = dtImportGroups.Select(dtAssociat)
                                        If asso1.Length > 0 Then
                                            ' DBNull and 0 both mean the group's save gave no id.
                                            If asso1(0)("DbMinetra_CLASS") IsNot DBNull.Value AndAlso asso1(0)("DbMinetra_CLASS") > 0 Then

                                                task.GroupId = CInt(asso1(0)("DbMinetra_CLASS"))
                                            End If
                                        Else
                                            task.GroupId = 1
                                        End If


                                    End If

                                    ' The position id is resolved in the same order by CVEPUESTO,
                                    ' with 1 when no position is found.
                                    Dim dtAssociats As String = String.Format("CVEPUESTO={0}", r("CVEPUESTO"))
                                    Dim dtassocia2 As DataRow() = Me.dtPuestos.Select(dtAssociats)

                                    If dtassocia2.Length > 0 Then
                                        task.Puesto = CInt(dtassocia2(0)("ID"))

                                    Else
                                        Dim asso1 As DataRow() = dtImportPuestos.Select(dtAssociats)
                                        If asso1.Length > 0 Then
                                            If asso1(0)("DbMinetra_CLASS") IsNot DBNull.Value AndAlso asso1(0)("DbMinetra_CLASS") > 0 Then
                                                task.Puesto = CInt(asso1(0)("DbMinetra_CLASS"))
                                            End If
                                        Else
                                            task.Puesto = 1

                                        End If


                                    End If

                                    Try

                                        ' A user is imported only with a positive group and
                                        ' position. The relation row comes from dtRelations by the
                                        ' user's IDDBMINETRA and project. An empty match throws
                                        ' inside this Try and leaves DbMinetra_CLASS at 0.
                                        If task.GroupId > 0 And task.Puesto > 0 Then
                                            ' The new operator id is stored on the queued user
                                            ' row, and SaveRelationImport records it for this
                                            ' project.
                                            Dim idoperator As Integer = task.ImportToDbMinetra(dtrelacions(0), Me.projectSerial)
                                            If idoperator > 0 Then
                                                r("DbMinetra_CLASS") = idoperator
                                                Dim records As String() = New String() {CStr(dtrelacions(0)("NAME")), CStr(dtrelacions(0)("INICIALES")), CStr(dtrelacions(0)("PASSWORD"))}

                                                LORVAVEX.EVRERA.Classes.CLS_DBMINETRA.SaveRelationImport(task.Iniciales, task.ID, 0, idoperator, Me._projectInfo.Id, Me.projectSerial)
                                            End If


                                        Else
                                            ' Without a positive group and position the user is
                                            ' not imported, and DbMinetra_CLASS is set to 0.
                                            r("DbMinetra_CLASS") = 0
                                        End If

                                    Catch ex As Exception
                                        r("DbMinetra_CLASS") = 0
                                    End Try


                                Next
                            End If

                            With stat
                                .Status = Funciones.StatusProcess.Success
                                .StepProcess = StepProcess.Users
                                .Progress += 0.2
                            End With
                            Me.ImportProgressUpdate(stat)
                            Thread.Sleep(100)

                            With stat
                                ' The products stage is reported first as Processing, then as
                                ' Success after the save loop.
                                .Status = Funciones.StatusProcess.Processing
                                .StepProcess = StepProcess.Products
                            End With
                            Me.ImportProgressUpdate(stat)
                            Dim bll As New CLS_ProductoSatelliteBAL()
                            If Me.dtImportProducts IsNot Nothing AndAlso Me.dtImportProducts.Rows.Count > 0 Then

                                ' Products are tied to a project through PROJECT_CODE, which
                                ' AddProducts set from the project id.
                                Dim rowsProduct As DataRow() = Me.dtImportProducts.Select(String.Format("PROJECT_CODE={0}", Me._projectInfo.Id))

                                If rowsProduct.Length > 0 Then

                                    ' This project's code and serial go into the global CONFIG
                                    ' before its products are saved.
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode = CStr(Me._projectInfo.Id)
                                    LORVAVEX.EVRERA.GLOBAL.CONFIG.LicenseSerial = Me._projectInfo.LicenseSerial

                                    For Each r As DataRow In rowsProduct

                                        Try

                                            Dim idproduct As Integer = bll.SaveByName(bll.GetEntityObject(r))

                                            ' STATUS takes Success or Fail, and IDDBMINETRA takes
                                            ' 0 when no id was returned.
                                            r("STATUS") = If(idproduct > 0, Funciones.StatusProcess.Success, Funciones.StatusProcess.Fail)
                                            r("IDDBMINETRA") = If(idproduct > 0, idproduct, 0)
                                        Catch ex As Exception
                                            ' On an exception only IDDBMINETRA is reset; STATUS
                                            ' keeps the 0 that AddProducts gave it.
                                            r("IDDBMINETRA") = 0
                                        End Try

                                    Next
                                End If
                            End If

                            With stat
                                .Status = Funciones.StatusProcess.Success
                                .StepProcess = StepProcess.Products
                                .Progress += 0.2
                                ' SetRowStatus writes this message into the row's message cell,
                                ' because MessageError is empty.
                                .Message = "El proyecto ha sido importado"
                            End With
                            Me.ImportProgressUpdate(stat)

                        End If

                    Catch ex As Exception
                        ' A failure anywhere in one project's import is reported here, and the
                        ' loop moves on to the next queued project.
                        MessageBox.Show("Error importar products: " & ex.Message, MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End Try

                Next


            Else
finProcess:
                ' Reached when the queue has no rows, and through finProcess when it is Nothing.
                ' STEP_FIN is still fired afterwards.
                MessageBox.Show(String.Format(SHOW_MESSAGE_CLEAR_PROJECTS), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
            ' STEP_FIN makes the handler save the project list and set Complete.
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_FIN})


        Catch ex As Exception
            ' Cancellation is checked on bgwImports, the same worker that was passed in as sender.
            If bgwImports.CancellationPending Then
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CANCEL})
            Else

                'Armar la notificacion
                sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_ERROR_GET_PROJECTS, .StrValue = String.Format(SHOW_MESSAGE_ERROR_IMPORT_PROJECTS, ex.Message)})

            End If
        Finally
            sender.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_CLEAR_PROJECTS})
        End Try


    End Sub

    ''' <summary>
    ''' Handles the import worker's step codes. It starts and hides the upload splash, updates the
    ''' row per stage and, on STEP_FIN, saves the service's project list locally and sets Complete.
    ''' </summary>
    Private Sub ImportProjects(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Dim status As ProcessStatus
        Dim rowsStatus As DataRow()
        Dim row As DataRow
        Dim stepFile As StepProcess

        Try


            Select Case e.Response.StepCustom

                Case STEP_ERROR_GET_PROJECTS
                    MessageBox.Show(String.Format("{0}", e.Response.StrValue), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case STEP_CANCEL
                    MessageBox.Show(String.Format("Se canceló la importación de los proyectos."), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case STEP_GET

                    Me.ctrlSplashUpload.SetProgressValue(0)
                    Me.ctrlSplashUpload.SetDescription(String.Format("Iniciando la importación del proyecto {0} de {1}", e.Response.IntValue + 1, Me.fileProcessCount))
                    Me.ctrlSplashUpload.Show()

                Case STEP_CLEAR_PROJECTS

                    ctrlSplashUpload.Hide()

                Case STEP_PROJECT_RESPONSE_IMPORT

                    status = TryCast(e.Response.Obj, ProcessStatus)
                    rowsStatus = dtProjects.Select(String.Format("PROJECT_CODE={0}", status.ProjectId))
                    If rowsStatus Is Nothing Then Exit Sub

                    If rowsStatus.Length > 0 Then

                        row = rowsStatus(0)

                        Me.ctrlSplashUpload.SetDescription(String.Format("Importando proyecto {0} de {1}", status.Index, Me.fileProcessCount))
                        ' Same percentage rule as the download handler, counted over queued
                        ' projects.
                        Me.ctrlSplashUpload.SetProgressValue(CInt(Math.Round((100 * status.Progress) / Math.Max(1, Me.fileProcessCount))))

                        If String.IsNullOrWhiteSpace(status.MessageError) Then
                            stepFile = status.StepProcess
                            Select Case stepFile

                                Case StepProcess.Projects

                                    Me.SetRowStatus(row, gcDbMinetraStatus.FieldName, status, False)

                                Case StepProcess.Products

                                    ' Products is the last stage of a project. Passing True also
                                    ' clears that row's gcImportStatus cell to DBNull.
                                    Me.SetRowStatus(row, gcProductsStatus.FieldName, status, True)
                            End Select
                        Else
                            Me.SetRowStatus(row, gcDbMinetraStatus.FieldName, status, False)
                            Me.SetRowStatus(row, gcProductsStatus.FieldName, status, False)
                        End If


                    End If

                Case STEP_FIN

                    ' Projects are fetched again by license serial and, if any come back, written
                    ' with SerializeProjects. LoadProjectsCallBack reads local projects with
                    ' DeserializeProjects, and MarkLocalProjects then locks their rows.
                    Dim projectLocal As List(Of CLS_ProjectInfo) = _bllProject.GetProjects(LicenseInfo.SerialKey)
                    If projectLocal IsNot Nothing AndAlso projectLocal.Count > 0 Then
                        _bllProject.SerializeProjects(projectLocal)
                    End If
                    MessageBox.Show(
                        MESSAGE_IMPORT_OK & Environment.NewLine &
                        MESSAGE_LOGIN_AGAIN,
                        MY_APP_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    Complete = True


            End Select
        Catch ex As Exception
            MessageBox.Show(
                String.Format(SHOW_MESSAGE_ERROR_IMPORT_PROJECT, ex.Message),
                MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the status object to ImportProjects as STEP_PROJECT_RESPONSE_IMPORT, then pauses the
    ''' calling thread for 10 ms.
    ''' </summary>
    Private Sub ImportProgressUpdate(ByVal sender As ProcessStatus)

        Me.bgwImports.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_PROJECT_RESPONSE_IMPORT, .Obj = sender})
        Thread.Sleep(10)

    End Sub


    ''' <summary>
    ''' Download counterpart: reports reach the two-argument GetInfoProjects as
    ''' STEP_PROJECT_RESPONSE.
    ''' </summary>
    Private Sub DownloadProgressUpdate(ByVal sender As ProcessStatus)
        Me.bgwDownloads.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = STEP_PROJECT_RESPONSE, .Obj = sender})

    End Sub


    ''' <summary>
    ''' Writes a status into one cell and a text into the row's message cell, preferring
    ''' MessageError over Message. Both writes sit in one BeginEdit/EndEdit pair, so the row's
    ''' change events are raised once, at EndEdit.
    ''' </summary>
    Private Sub SetRowStatus(ByVal sender As DataRow, ByVal fieldName As String, ByVal Status As ProcessStatus, ByVal delete As Boolean)

        sender.BeginEdit()
        ' Status.Status is the Funciones.StatusProcess value that the status columns show through
        ' their image combo box editors.
        sender(fieldName) = Status.Status
        If Not String.IsNullOrWhiteSpace(Status.MessageError) Then
            sender(gcMessage.FieldName) = Status.MessageError
        Else
            sender(gcMessage.FieldName) = Status.Message
        End If
        If delete Then
            sender(gcImportStatus.FieldName) = DBNull.Value
        End If
        sender.EndEdit()

    End Sub

    ''' <summary>
    ''' Empties the service list and every table the download and import use, and resets the first*
    ''' flags, before LoadProjects refills the grid. Unlike ClearInstance, it also empties
    ''' dtProjects and leaves the IMPORT_INDEX counters alone; ClearInstance resets those at the
    ''' start of each download.
    ''' </summary>
    Private Sub ClearTables()

        Try
            If _wsProjects IsNot Nothing Then
                _wsProjects.Clear()
            End If
            If dtProjects IsNot Nothing Then
                dtProjects.Rows.Clear()
            End If
            If dtImportProjects IsNot Nothing Then
                dtImportProjects.Rows.Clear()
            End If
            If dtImportUsers IsNot Nothing Then
                dtImportUsers.Rows.Clear()
            End If
            If dtUsersDuplicated IsNot Nothing Then
                dtUsersDuplicated.Rows.Clear()
            End If
            If dtUsers IsNot Nothing Then
                dtUsers.Clear()
            End If
            If dtImportGroups IsNot Nothing Then
                dtImportGroups.Rows.Clear()
            End If
            If dtGroupsDuplicated IsNot Nothing Then
                dtGroupsDuplicated.Rows.Clear()
            End If
            If dtGroups IsNot Nothing Then
                dtGroups.Clear()
            End If
            If dtImportPuestos IsNot Nothing Then
                dtImportPuestos.Rows.Clear()
            End If
            If dtPuestosDuplicated IsNot Nothing Then
                dtPuestosDuplicated.Rows.Clear()
            End If
            If dtPuestos IsNot Nothing Then
                dtPuestos.Clear()
            End If
            If dtRelations IsNot Nothing AndAlso dtRelations.Rows.Count > 0 AndAlso dtProjects IsNot Nothing Then
                dtProjects.Rows.Clear()
            End If

            ' With the flags set, the next download replaces the queue tables with clones of the
            ' newly downloaded schemas.
            firstProjects = True
            firstGroups = True
            firstPuestos = True
            firstRelations = True
            firstUsers = True

        Catch ex As Exception
            MessageBox.Show(String.Format("Error al limpiar las tablas. ({0})", ex.Message), MY_APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


#End Region

#End Region

End Class
End Namespace

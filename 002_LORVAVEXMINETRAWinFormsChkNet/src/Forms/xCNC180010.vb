' Lists the projects that belong to a license and lets the user open, inspect, create, copy,
' delete, back up and browse them, and block users. The list comes from LicenseServiceProxy by the
' license serial key. It is bound to the grid and written to the local store through the
' CLS_Project object that Load creates. Each project handler reads the focused grid row as a
' CLS_ProjectInfo, acts on it and usually reloads the list. The handlers share the global CONFIG
' connection-string object: the open and backup actions replace it, and the content action reuses
' it when it is already filled. AdminMode, LicenseInfo and LicenseServiceProxy must be set before
' Load, which reads them to configure the toolbar and fill the list.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.GLOBAL

Namespace Forms
    Public Class xCNC180010
        Private _version As String = String.Empty

        Public Sub New()
            Call InitializeComponent()
        End Sub

#Region "Propiedades"

        ''' <summary>
        ''' Business object created in Load. Every handler that calls Project depends on Load having
        ''' run first, otherwise the call fails and that handler's catch block reports it.
        ''' </summary>
        Private Project As CLS_Project
        Private License As CLS_License

        ''' <summary>
        ''' The caller supplies these four properties before the form loads. A Nothing LicenseInfo
        ''' makes Load skip the project list and show a warning instead.
        ''' </summary>
        Public Property LicenseInfo As CLS_LicenseInfo
        Public Property AdminMode As Boolean
        Public Property UserLogin As String
        Public Property LicenseServiceProxy As CLS_LicenseServiceProxy

#End Region

#Region "Eventos"
        ''' <summary>
        ''' The bStart check makes this setup run only on the first Load. The bEnableEvents flag is
        ''' cleared while the setup runs, so toolbar handlers that fire meanwhile do nothing.
        ''' </summary>
        Private Sub xCNC180010_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Load

            If Me.bStart Then
                Me.bStart = False

                If bEnableEvents Then
                    bEnableEvents = False
                    Cursor = Cursors.WaitCursor

                    Me.FormNameBarStaticItem.Caption = Me.Name
                    Me.UserNameBarStaticItem.Caption = String.Empty

                    Try
                        ' The form is shown before the slow steps so that the status messages
                        ' written by SetProgramMessage are visible while they run.
                        Me.Show()

                        'Configuramos el estado del programa'
                        Me.SetProgramMessage("Configurando el estado del programa...")
                        ' ConfigureTool must run after AdminMode has been assigned, because it
                        ' enables or disables the toolbar buttons from that value only once.
                        Me.ConfigureTool()

                        Me.SetProgramMessage("Buscando versión del programa...")
                        ' The version caption shown here is later used by the open handler, both
                        ' as the version to compare against and as the value stamped on an updated
                        ' project.
                        VersionBarStaticItem.Caption = GetVersion()

                        'Instanciamos la clase CLS_License'
                        License = New CLS_License()
                        'Instanciamos la clase CLS_Project'
                        Project = New CLS_Project()

                        ' Without a license the list is never loaded, so the grid stays empty and
                        ' handlers that read LicenseInfo.SerialKey fail into their own catch
                        ' blocks.
                        If LicenseInfo Is Nothing Then
                            System.Windows.Forms.MessageBox.Show("EL PROGRAMA SE ESTA EJECUTANDO SIN RECIBIR UNA LICENCIA VALIDA!")
                        Else
                            'Cargamos el listado de proyectos'
                            LoadProjectList()
                        End If

                        ' VerifyMode runs after LoadProjectList so that the grid's RowCount
                        ' reflects the loaded projects.
                        If AdminMode Then
                            VerifyMode()
                        End If

                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(String.Format("Error de Formulario! {0}", ex.Message))
                    Finally
                        Me.SetProgramMessage(String.Empty)
                        Me.bEnableEvents = True
                        Me.Cursor = Cursors.Default
                    End Try
                End If
            End If

        End Sub

        Private Sub PROJECT_EDIT_TOOL_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_EDIT_TOOL.ItemClick
            ' Every toolbar handler follows the same guard: it clears bEnableEvents while it
            ' works, so a second click during the operation is ignored. The Finally block then
            ' sets the flag back, including when the code leaves through Exit Sub or an exception.
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    Try

                        ' Nos aseguramos de que sea un proyecto valido para
                        ' seguir adelante con la operacion de apertura
                        Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                        ' Nothing is done when no row has focus, for example when the list is
                        ' empty.
                        If inf_Project IsNot Nothing Then

                            ' The focused project's connection strings become the global CONFIG.
                            ' Later handlers, such as the content viewer, read that same object.
                            Dim cnString = Project.GetConnectionStringsObject(inf_Project)

                            'Cargamos el CONNECTIONSTRING al area de configuraciones globales... de ['LORVAVEX.PROCNASA.GLOBAL.CONFIG']'
                            CONFIG = cnString
                            Me.SetProgramMessage("Inicializando configuramiento de Proyecto")

                            'verificamos si en realidad esta llegando la conexion a la base de datos del proyecto'
                            If (Not SqlHelper.VerifyDatabaseConnection(CONFIG.PassConnectionString) _
                                Or Not SqlHelper.VerifyDatabaseConnection(CONFIG.WelraviaConnectionString) _
                                Or Not SqlHelper.VerifyDatabaseConnection(CONFIG.SystemConnectionString)) Then
                                ' All three databases (pass, Welravia and system) must accept a
                                ' connection; if any one fails, the whole open is stopped and
                                ' reported through the catch below.
                                Throw New Exception("Hubo un error inciciando la configuración del Proyecto. Verifique las claves, y vuelva a intentarlo")
                            End If

                            Me.SetProgramMessage("Verificando Versión del Proyecto respecto a la Versión del Software Chk-Net...")

                            ' Reads the product record from the project's Welravia database to
                            ' learn which software version the project was last brought up to.
                            Dim prod = (New Global.LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ProductInfo() With {.ConnectionString = CONFIG.WelraviaConnectionString}).GetEntityObject()

                            ' OrElse short-circuits: when the stored version is below the running
                            ' version, the update starts without asking. Only when it is not below
                            ' is the user asked whether to update anyway, and answering No skips
                            ' the update but still continues with the open.
                            If prod.WelraviaVersion < VersionBarStaticItem.Caption OrElse MessageBox.Show(String.Format("La versión actual del proyecto no coincide con la actual versión del software.{2}{2}Versión Requerida: {0}{2}Versión Actual del Proyecto: {1}{2}{2}¿Desea actualizar el proyecto?", Me.ProductVersion, prod.WelraviaVersion, Environment.NewLine), "Creación de Proyecto", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                                Me.SetProgramMessage("Actualizando la Versión del Proyecto hasta la versión requerida por el Software Chk-Net")

                                Dim prjr = New Global.LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()

                                ' The project is stamped with the running version before the
                                ' update runs, so VerifyProjectDatabases receives the target
                                ' version inside inf_Project.
                                inf_Project.Exe_Version = VersionBarStaticItem.Caption

                                ' The progress form is bound to prjr.ProgressTable, which the
                                ' update call is expected to fill as it advances; its bar runs
                                ' from 0 to 100.
                                Using progressForm = New xFrmProgress(prjr.ProgressTable)
                                    progressForm.ProgressBarControl1.Properties.Maximum = 100
                                    progressForm.Show(Me)

                                    ' DoEvents lets the progress form paint before the blocking
                                    ' update call takes over the UI thread.
                                    Application.DoEvents()

                                    Dim result As Boolean
                                    Dim errorMessage = String.Empty

                                    ' Retries the update until it returns True or the user
                                    ' declines. The retry prompt shows the message of the most
                                    ' recent exception, or an empty text if the call returned
                                    ' False without throwing.
                                    Do
                                        Try
                                            result = prjr.VerifyProjectDatabases(inf_Project)
                                        Catch ex1 As Exception
                                            errorMessage = ex1.Message
                                        End Try
                                    Loop While Not result AndAlso MessageBox.Show(String.Format("Error Actualizando la Versión del Proyecto.{0}{0}{1}{0}¿Desea volver a intentarlo?", Environment.NewLine, errorMessage), "Creación de Proyecto", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes

                                    progressForm.Close()

                                End Using

                            End If

                            'Cargamos el Objeto Proyecto en la Caja Fuerte del Proyecto para 
                            'verificar si no se haya creado con anterioridad y asi evitar Perdida de Datos'
                            Me.SetProgramMessage("Cargando Objeto Proyecto en la Caja Fuerte [Local Server]...")
                            ' Stores the project together with the current license in the local
                            ' store before any schema work, so the project record is kept even if
                            ' a later step fails.
                            Project.SaveLicenseToLocalServer(inf_Project, Me.LicenseInfo)

                            'ESQUEMA XML DE WELRAVIA
                            Me.SetProgramMessage("Cargando esquema de importación de estudio...")

                            ' Loads the import schema into CONFIG, saves it and reads it back, so
                            ' the global configuration now matches what was persisted for this
                            ' project.
                            CONFIG.LoadXMLSchema()
                            CONFIG.Save()
                            CONFIG.Read()

                            ' A text file named after the logged-in user under C:\Temp is removed
                            ' on each successful open. The user name "system" (compared
                            ' case-insensitively and after trimming) and an empty login are
                            ' excluded.
                            If (Not String.IsNullOrEmpty(Me.UserLogin) AndAlso String.Compare(UserLogin.Trim, "system", True) <> 0 AndAlso IO.File.Exists(String.Format("C:\Temp\{0}.txt", UserLogin))) Then
                                IO.File.Delete(String.Format("C:\Temp\{0}.txt", UserLogin))
                            End If

                            ' The focused row's handle is taken before the reload, and MoveBy then
                            ' moves the focus by that many rows. For example, if the focus was on
                            ' data row 3 and the reloaded grid focuses its first row, moving by 3
                            ' lands on the fourth row again.
                            Dim rowHandle = AdvBandedGridView1.GetRowHandle(AdvBandedGridView1.GetFocusedDataSourceRowIndex())

                            LoadProjectList()

                            ' Y volvemos a posicionar el Grid de exibicion
                            AdvBandedGridView1.MoveBy(rowHandle)

                            ' Por Último, informamos al usuario cuales fueron
                            ' las bases de datos levantadas para posibilitar 
                            ' la visualizacion de Estudios
                            MessageBox.Show("Bases de Datos Cargadas Exitosamente", "Creación de Proyecto!", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    Catch ex As Exception
                        ' Known failures are recognised by a substring of the exception message. A
                        ' message worded differently from these texts falls through to the raw
                        ' exception message.
                        Dim msgError As String
                        ' Validamos que no haya habido ningun error en la apertura del proyecto,
                        ' luego con mensajes informamos al usuario sobre las causas más probables
                        ' de error al abrir las bases de datos del proyecto

                        ' Error: No existe la BD'
                        If ex.Message.Contains("No se pudo abrir la base de datos solicitada por el Inicio de Sesión") Then
                            ' This branch covers a database that the server login cannot open,
                            ' which the text links to a project created with another program
                            ' version.
                            msgError = String.Format("No se pudo abrir la Base de Datos! Si esta intentando abrir un proyecto creado en otra versión del programa. Realice una actualización de Proyecto!")

                        ElseIf ex.Message.Contains("SQL Server no existe o el acceso ha sido denegado.") Then

                            msgError = String.Format("SQL Server no responde!{0}Favor verificar:{0}", Environment.NewLine) & String.Format("1- ¿Esta SQL Server instalado?{0}2- ¿Se le configuró una Clave de Administrador?{0}", Environment.NewLine) & String.Format("3- ¿La Clave de Administrador esta correctamente soportada por Windows?{0}", Environment.NewLine)

                        ElseIf ex.Message.Contains("suplantación del inicio de sesión lógica") Then
                            msgError = String.Format("La BD pertenece a un usuario que no volvió a iniciar sesión, o no hay permisos!")

                        Else
                            msgError = ex.Message

                        End If

                        System.Windows.Forms.MessageBox.Show(String.Format(msgError), "Creación de Proyecto!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the properties dialog for the focused project with ReadOnly set, so the dialog
        ''' only displays the project.
        ''' </summary>
        Private Sub PROJECT_PROPIERTIES_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_PROPIERTIES_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    ' Capturamos el proyecto que esta en el Foco
                    Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                    If inf_Project IsNot Nothing Then
                        ' The proxy is passed on so that the dialog can reach the license service
                        ' itself.
                        Using form = New xCNC190010 With {.ProjectInfo = inf_Project, .[ReadOnly] = True, .LicenseServiceProxy = LicenseServiceProxy}
                            form.ShowDialog(Me)
                        End Using
                    End If

                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un problema mostrando las propiedades del Proyecto! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Creation is gated by the license service: CanCreateNewProject is asked with the serial
        ''' key before the creation dialog opens.
        ''' </summary>
        Private Sub PROJECT_NEW_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_NEW_TOOL.ItemClick

            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    'Verificamos si la licencia en uso permite o no agregar un proyecto nuevo'
                    If LicenseServiceProxy.CanCreateNewProject(LicenseInfo.SerialKey) Then
                        ' Abrimos el formulario de creacion de nuevos proyectos
                        Dim form = New xCNC230010 With {.LicenseInfo = Me.LicenseInfo, .LicenseServiceProxy = Me.LicenseServiceProxy}
                        ' The dialog result is ignored, so the list is reloaded and the grid moved
                        ' to the last row even when the user cancels.
                        form.ShowDialog(Me)
                        ' Cargamos el listado de proyectos'
                        LoadProjectList()
                        ' Y movemos la grilla al último proyecto de la lista
                        ' que siempre será el nuevo proyecto creado.
                        AdvBandedGridView1.MoveLast()
                    Else
                        System.Windows.Forms.MessageBox.Show("Ha alcanzado el shop máximo de Proyectos posibles para su licencia actual!")
                    End If

                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un error creando el proyecto. Reporte este error! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Deletes the focused project after confirmation, first attempting a server backup of its
        ''' databases.
        ''' </summary>
        Private Sub PROJECT_DELETE_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_DELETE_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    ' Capturamos el proyecto que esta en el Foco
                    Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                    If inf_Project IsNot Nothing Then

                        If MessageBox.Show(String.Format("¿Realmente desea eliminar el proyecto ""{0}""?{1}{1}Esta acción no puede deshacerse!", inf_Project.ConfigurationName, Environment.NewLine), "¡Atención!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                            Try
                                'Realizamos una copia de respaldo de la Base de Datos'
                                Me.SetProgramMessage("Haciendo copia física del Proyecto")
                                ' The backup uses the six connection fields stored on the project;
                                ' any failure is swallowed so that the delete still goes ahead.
                                Project.BackupProject(inf_Project.PasswordServer, inf_Project.PasswordUser, inf_Project.PasswordPassword, inf_Project.EbookDatabase, inf_Project.PasswordDatabase, inf_Project.WelraviaDatabase)
                            Catch
                                'ni modo...IGNORAMOS LA COPIA
                            End Try

                            Me.SetProgramMessage("Eliminando Proyecto... ")

                            ' The deletion is done by the license service; only when it returns
                            ' True is the list reloaded and the focus restored. A False result
                            ' ends the action silently.
                            If LicenseServiceProxy.DeleteProject(inf_Project) Then
                                ' Capturamos el indice del Grid de exibicion
                                Dim rowHandle = AdvBandedGridView1.GetRowHandle(AdvBandedGridView1.GetFocusedDataSourceRowIndex())

                                ' Volvemos a cargar el Listado de proyectos
                                LoadProjectList()

                                ' Y volvemos a posicionar el Grid de exibicion
                                AdvBandedGridView1.MoveBy(rowHandle)

                                MessageBox.Show("Proyectos elimindo exitosamente.", "Ventana de Participación", MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If
                        End If

                    End If

                Catch ex2 As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un error eliminando el proyecto. Reporte este error! Error: {0}", ex2.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If


        End Sub

        ''' <summary>
        ''' Copies the focused project into a new one, gated by the same license check as creation.
        ''' </summary>
        Private Sub PROJECT_COPY_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_COPY_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try

                    ' Capturamos el proyecto que esta en el Foco
                    Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                    If inf_Project IsNot Nothing Then

                        If MessageBox.Show(String.Format("¿Desea crear una copia del Proyecto ""{0}""?", inf_Project.ConfigurationName), "Creación de Proyecto", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                            'Verificamos si la licencia en uso permite o no agregar un proyecto nuevo'
                            If LicenseServiceProxy.CanCreateNewProject(LicenseInfo.SerialKey) Then
                                Using form = New xCNC210010 With {.LicenseInfo = LicenseInfo, .SourceProjectInfo = inf_Project, .LicenseServiceProxy = LicenseServiceProxy}
                                    ' The copy form is prepared with a default target database and
                                    ' suggested database names before it is shown, so the user
                                    ' starts from filled-in values.
                                    form.GetNewProjectDefaultDatabase()
                                    form.SuggestDatabaseNames()

                                    ' The list is reloaded only when the copy form closes with OK.
                                    If form.ShowDialog(Me) = DialogResult.OK Then
                                        LoadProjectList()
                                    End If
                                End Using
                            Else
                                System.Windows.Forms.MessageBox.Show("Ha alcanzado el shop máximo de Proyectos posibles para su licencia actual!")
                            End If
                        End If

                    End If

                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un problema copiando el Proyecto! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If


        End Sub

        ''' <summary>
        ''' Despite the tool's name, this handler makes a server-side backup of the focused
        ''' project's databases after the user confirms.
        ''' </summary>
        Private Sub PASSWORD_EDIT_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PASSWORD_EDIT_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    ' Capturamos el proyecto que esta en el Foco
                    Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                    If inf_Project IsNot Nothing Then

                        Dim msgRes = MessageBox.Show(String.Format("¿Desea hacer una copia de Seguridad del Proyecto ""{0}""?{1}{1}La copia no borrará el Proyecto original.", inf_Project.ConfigurationName, Environment.NewLine), "¡Atención!", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If msgRes = DialogResult.Yes Then

                            Try
                                Me.SetProgramMessage("Verificando conexión con la base de datos del proyecto")
                                ' A connection check runs first. On failure the handler leaves
                                ' through Exit Sub, and the outer Finally still resets the event
                                ' flag and cursor.
                                Project.VerifyConnectionToProjectDatabases(inf_Project)
                            Catch
                                MessageBox.Show("Hubo un error tratando de hacer la copia de seguridad del Proyecto. Por favor intente de nuevo!")
                                Exit Sub
                            End Try

                            ' CONFIG is replaced with the focused project's connection strings,
                            ' and the backup overload below takes that object.
                            CONFIG = Project.GetConnectionStringsObject(inf_Project)

                            ' BackupCanBeDone decides with the project's six stored connection
                            ' fields. When it returns False, nothing is backed up and no message
                            ' is shown.
                            If Project.BackupCanBeDone(inf_Project.PasswordServer, inf_Project.PasswordUser, inf_Project.PasswordPassword, inf_Project.EbookDatabase, inf_Project.PasswordDatabase, inf_Project.WelraviaDatabase) Then
                                'Hacemos la copia física de las Bases de Datos del Proyecto'
                                Me.SetProgramMessage("Haciendo copia física del Proyecto")
                                Project.BackupProject(CONFIG)
                                MessageBox.Show("Backup de la Base de Datos realizado en el Servidor!", "Copia de Seguridad", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If

                    End If

                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un problema haciendo backup! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try

            End If


        End Sub

        ''' <summary>
        ''' Opens the content viewer for the focused project after checking its databases and its
        ''' recorded software version.
        ''' </summary>
        Private Sub PROJECT_CONTENT_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PROJECT_CONTENT_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    ' Capturamos el proyecto que esta en el Foco
                    Dim inf_Project = CType(AdvBandedGridView1.GetFocusedRow, CLS_ProjectInfo)

                    If inf_Project IsNot Nothing Then

                        Try
                            Me.SetProgramMessage("Verificando conexión con la base de datos del proyecto")
                            ' If any of the project's databases cannot be reached, the viewer is
                            ' not opened.
                            Project.VerifyConnectionToProjectDatabases(inf_Project)
                        Catch
                            MessageBox.Show(String.Format("Hubo un error tratando de conectarse a las bases de datos del Proyecto ""{0}"". Puede que alguna se haya borrado o corrompido físicamente.", inf_Project.ConfigurationName))
                            Exit Sub
                        End Try

                        If New Version(inf_Project.Exe_Version) < New Version("4.5.1.0") Then
                            If String.Compare("5.2.3", inf_Project.Exe_Version, True) > 0 Then
                                MessageBox.Show(String.Format("Es necesario el uso de una versión mayor a {0}. Favor actualice su software Chk-NET!", "5.2.3"), "¡Atención!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        End If
                        'DEFAULT CONFIG SETTING
                        If CONFIG Is Nothing OrElse String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then CONFIG = Project.GetConnectionStringsObject(inf_Project)

                        ' The import schema is loaded into CONFIG and saved before the viewer
                        ' opens, so the viewer starts from persisted settings.
                        CONFIG.LoadXMLSchema()
                        CONFIG.Save()

                        ' The viewer is modal. It receives the project and the license proxy, and
                        ' it is disposed when it closes.
                        Using contentForm = New xCNC100014
                            contentForm.Project = inf_Project
                            contentForm.LicenseServiceProxy = LicenseServiceProxy
                            contentForm.ShowDialog()
                        End Using
                    End If

                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un problema obteniendo el contenido del Proyecto! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Opens the user-blocking dialog for the whole license, so it needs no focused project;
        ''' afterwards the list is reloaded and the grid moves to its last row.
        ''' </summary>
        Private Sub BLOCK_USERS_TOOL_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BLOCK_USERS_TOOL.ItemClick
            If Me.bEnableEvents Then
                Me.bEnableEvents = False
                Cursor = Cursors.WaitCursor

                Try
                    Using form = New xCNC260010 With {.LicenseServiceProxy = LicenseServiceProxy, .LicenseInfo = LicenseInfo}
                        form.ShowDialog()
                    End Using

                    ' Cargamos el listado de proyectos
                    LoadProjectList()

                    AdvBandedGridView1.MoveLast()
                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(String.Format("Hubo un problema bloqueando usuarios! Error: {0}", ex.Message))
                Finally
                    Me.SetProgramMessage(String.Empty)
                    Me.bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End Sub

        ''' <summary>
        ''' A double-click on a row goes through the open tool's click handler, so the same event
        ''' guard and error handling apply.
        ''' </summary>
        Private Sub AdvBandedGridView1_DoubleClick(sender As Object, e As EventArgs) Handles AdvBandedGridView1.DoubleClick
            PROJECT_EDIT_TOOL.PerformClick()

        End Sub

#End Region

#Region "Métodos Privados"

        ''' <summary>
        ''' Utilizado para hallar el número de versión del programa,
        ''' </summary>
        ''' <remarks></remarks>
        Private Function GetVersion() As String
            ' A fixed version string. Load shows it in the status bar, and the open handler both
            ' compares against it and stamps it on updated projects.
            Return "5.2.3"
        End Function

        ''' <summary>
        ''' Fetches the license's projects from the license service, binds them to the grid and
        ''' sizes the columns. A non-empty list is also serialized to the local store through
        ''' Project. Errors are shown in a message box and give False instead of propagating, so
        ''' callers keep running after a failed reload.
        ''' </summary>
        Private Function LoadProjectList() As Boolean

            Try
                ' Preguntamos por el listado de proyectos
                ' y los cargamos y serializamos'
                Me.SetProgramMessage("Cargando listado de proyectos desde la Caja Fuerte")
                Dim list = LicenseServiceProxy.GetProjects(LicenseInfo.SerialKey)
                GridControl1.DataSource = list
                AdvBandedGridView1.BestFitColumns()

                Me.SetProgramMessage("Verificando si existen proyectos para cargar en la Caja Fuerte")

                ' Serialization is skipped for a Nothing or empty list, so the local store is left
                ' as it was when the service returns no projects.
                If list IsNot Nothing Then
                    If list.Count > 0 Then
                        Project.SerializeProjects(list)
                    End If
                End If

                Return True
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Enables every project tool listed here only in admin mode. PROJECT_EDIT_TOOL is not
        ''' listed and keeps its designer state, so opening a project works in either mode.
        ''' </summary>
        Private Function ConfigureTool() As Boolean

            Me.PROJECT_PROPIERTIES_TOOL.Enabled = Me.AdminMode
            Me.PROJECT_NEW_TOOL.Enabled = Me.AdminMode
            Me.PROJECT_DELETE_TOOL.Enabled = Me.AdminMode
            Me.PASSWORD_EDIT_TOOL.Enabled = Me.AdminMode
            Me.PROJECT_CONTENT_TOOL.Enabled = Me.AdminMode
            Me.PROJECT_COPY_TOOL.Enabled = Me.AdminMode
            Me.BLOCK_USERS_TOOL.Enabled = Me.AdminMode

        End Function

        ''' <summary>
        ''' Offered only in admin mode: when the grid has no rows, the user is asked to create a
        ''' first project. The creation form is shown modeless, and the list is not reloaded when it
        ''' closes.
        ''' </summary>
        Private Sub VerifyMode()

            If AdvBandedGridView1.RowCount <= 0 Then
                If MessageBox.Show("Aún no ha creado ningún proyecto! ¿Desea hacerlo?", "Creación de Proyecto", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Dim form = New xCNC230010
                    form.LicenseInfo = LicenseInfo
                    form.LicenseServiceProxy = LicenseServiceProxy
                    form.Show(Me)
                End If
            End If

        End Sub

#End Region
    End Class
End Namespace

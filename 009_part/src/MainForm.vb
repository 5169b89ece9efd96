''' <summary>
''' Pantalla de Inicio del Programa
''' </summary>
Public NotInheritable Class MainForm
    Inherits LORVAVEX.MINETRA.WinForms.MinetraMainMenuRibbonMDIForm

    ''' <summary>
    ''' Menu tree rows filled by LoadApplicationMenu. CreateMenuSubItems reads HEAD_ID, MENU_ID, ID,
    ''' OPTION_ID, TEXTO and LONG_DESC from it, so the table must be loaded before the tree is
    ''' built.
    ''' </summary>
    Dim m_menu As DataTable
    ''' <summary>
    ''' Option table for the current user, filled by LoadApplicationMenu. GetOptionImage looks up
    ''' rows by ID and decodes their IMAGEN column into the picture of a generated menu button.
    ''' </summary>
    Dim m_Shortcuts As DataTable
    ''' <summary>
    ''' Permission rows for the current user, loaded by SetMenuConfiguration. HasPermision filters
    ''' them on ITEM_ID and TIENE_PERMISOS, so every menu and ribbon build depends on this table
    ''' being loaded first.
    ''' </summary>
    Dim m_soft As DataTable
    ''' <summary>
    ''' Shortcut link under the mouse at the last right-click in the shortcut bar. The open, delete
    ''' and properties context actions read it, and the open and delete actions reset it to Nothing.
    ''' </summary>
    Dim m_SelectedLink As DevExpress.XtraNavBar.NavBarItemLink
    ''' <summary>
    ''' Executor for menu options. SetMenuConfiguration recreates it on every rebuild with this form
    ''' as ParentForm. Menu clicks, shortcut clicks and LoadOptionType all run their option through
    ''' it.
    ''' </summary>
    Private CLS_EXEC_MENU_OPTIONS As LORVAVEX.MINETRA.WinForms.Welravia.CLS_EXEC_MENU_OPTIONS
    Private m_clsMenuPermitions As LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MenuPermitions
    ''' <summary>
    ''' Created in InitData. LoadApplicationMenu and CreateMenuSubItems call it without creating it,
    ''' so InitData must have run before any menu rebuild.
    ''' </summary>
    Private m_clsMenu As LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU
    ''' <summary>
    ''' Client configuration cached by ChekWizardConfigurationInfo; an empty ClientName in it starts
    ''' the wizard.
    ''' </summary>
    Private m_WelraviaConfigurationInfo As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo
    Private m_clientConfigurationBAL As LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration
    ''' <summary>
    ''' Ribbon page that was selected just before the last page change; RibbonControl_BeforeUnMerge
    ''' restores it.
    ''' </summary>
    Private m_ActualRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    ''' <summary>
    ''' Maps every generated menu item, BarSubItem or BarButtonItem, to its menu record.
    ''' LoadApplicationMenu replaces it on each rebuild, and DisableSatellite matches product codes
    ''' against the records to find the items to disable.
    ''' </summary>
    Private m_dctSatelliteHeadMenusActive As Dictionary(Of Object, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuInfo)
    ''' <summary>
    ''' Set by VerifyProductsSerialkey to True when at least one satellite is more than ten days
    ''' past its expiration date. Together with IsProducstSerialValid it decides whether
    ''' LaunchCHK_NET opens anything.
    ''' </summary>
    Private IsMinetraSerialValid As Boolean = False
    ''' <summary>
    ''' Set to True by VerifyProductsVersion whenever an available update is found; the shown code
    ''' only ever assigns True. Also gates LaunchCHK_NET.
    ''' </summary>
    Private IsProducstSerialValid As Boolean = False
    ''' <summary>
    ''' Background thread running LoadVerifyProductsVersion, started on Load. FormClosing aborts it
    ''' when the re-login fails.
    ''' </summary>
    Private m_WorkerThread As System.Threading.Thread
    ''' <summary>
    ''' Reference time for the periodic version check. Load sets it twenty minutes in the future,
    ''' and each periodic run resets it to the time of that run.
    ''' </summary>
    Private m_LastVerify As DateTime
    ''' <summary>
    ''' Set on Load when the upgrade marker file exists in the working directory. Read through
    ''' IsSkipProductCheck.
    ''' </summary>
    Private m_IsModuleUpgradeLicence As Boolean

    ''' <summary>
    ''' When True, FormClosing skips the re-login step and lets the form close directly.
    ''' </summary>
    Public Function IsSkipProductCheck() As Boolean
        Return m_IsModuleUpgradeLicence
    End Function

    ''' <summary>
    ''' Lets other code turn the re-login step of FormClosing on or off.
    ''' </summary>
    Public Sub SetSkipProductCheck(ByVal value As Boolean)
        m_IsModuleUpgradeLicence = value
    End Sub

    ''' <summary>
    ''' Closing acts as a session change. The session state is checked, the access is logged, any
    ''' training project is left, and the login dialog is shown. A successful login cancels the
    ''' close and rebuilds the form for the user who logged in; a False result lets the form close.
    ''' The bEnableEvents flag keeps this handler from running again while it is working.
    ''' </summary>
    Private Sub xESM100010_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                funciones.ChechSessionsLicences(LORVAVEX.EVRERA.GLOBAL.gUsuario, LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
                Dim bitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
                bitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Accesos, "Inicio de sesión")

                ' Runs before the login so that a training project is offered for deletion and
                ' left before anyone logs in again; it may switch the project through
                ' ChangeToProject.
                Me.ExitFromTrainingProject()
                If (Not Me.IsSkipProductCheck()) Then
                    ' A True result means a user logged in again. The close is cancelled, and the
                    ' same form is reinitialised for that user in this order: user, menus, serial
                    ' checks, then version checks. The version check runs with False, so pending
                    ' updates may open the products form.
                    If New LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes.CLS_User().Login(LORVAVEX.EVRERA.GLOBAL.gUsuario, Me, False, Nothing, String.Empty) = True Then
                        e.Cancel = True
                        Me.RecognizeUser()
                        Me.InitData()
                        VerifyProductsSerialkey()
                        VerifyProductsVersion(False)
                    Else
                        ' The periodic checker calls Invoke on this form. It is aborted when it is
                        ' in the Running state, before the close goes ahead.
                        If m_WorkerThread.ThreadState = System.Threading.ThreadState.Running Then
                            m_WorkerThread.Abort()
                            m_WorkerThread = Nothing
                            Call System.GC.Collect()
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure in the closing steps is only shown. The close itself is not
                ' cancelled by this path.
                MessageBox.Show(String.Format("Ocurrió un error al cerrar el programa.{0}Intente nuevamente.", ex.Message))
            Finally
                ' The Finally block restores the status message, the event flag and the cursor on
                ' every path. The same guard pattern is used by most handlers below.
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shortcut keys are handled only when no MDI child is active, so keys typed in child forms are
    ''' not caught here. Users whose Nivel is 1 also get F12, F11, F5, F2, F8, F6 and Ctrl+R. F1,
    ''' F9, Alt+A, Alt+Z and Space are open to every user.
    ''' </summary>
    Private Sub xESM100010_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                If Me.MdiChildren.Count <= 0 OrElse Me.ActiveMdiChild Is Nothing Then
                    If (e.KeyCode = System.Windows.Forms.Keys.F12 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1) Then
                        ' ExecuteMenuConfig logs the action, shows the configuration dialog and
                        ' rebuilds the menus itself.
                        Me.ExecuteMenuConfig()
                    ElseIf e.KeyCode = Keys.F1 Then
                        WelraviaTrigger.PerfomWelraviaDocumentationForm()
                    ElseIf e.KeyCode = Keys.F11 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        WelraviaTrigger.PerformBackupProject()
                    ElseIf e.KeyCode = Keys.F5 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        WelraviaTrigger.PerfomWelraviaGeneralConfiguration()
                    ElseIf e.KeyCode = Keys.F9 Then
                        WelraviaTrigger.PerformProjectOrLicenseSelection()
                        ' The selection form may change the licensed products. Expired satellites
                        ' are disabled again on the current menu items.
                        Me.CheckSatelliteMenus()
                    ElseIf e.KeyCode = Keys.F2 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        WelraviaTrigger.PerformMenuPermitionForm()
                        ' After permissions change, satellite disabling is applied again. The
                        ' version check runs with True, so outdated products are disabled instead
                        ' of opening the products form.
                        Me.CheckSatelliteMenus()
                        Me.VerifyProductsVersion(True)
                    ElseIf e.KeyCode = Keys.F8 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        WelraviaTrigger.PerformDORVOVIKForm()
                    ElseIf e.KeyCode = Keys.F6 And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        WelraviaTrigger.PerformeBookForm()
                        ' After the eBook form the whole interface is refreshed in dependency
                        ' order. Menus come before the ribbon, because LoadRibbonConfiguration
                        ' looks up buttons that SetMenuConfiguration creates. Satellite disabling
                        ' comes after both, because rebuilding produces new, enabled items.
                        Me.IniAlertas()
                        Me.SetMenuConfiguration()
                        Me.LoadRibbonConfiguration()
                        Me.CheckSatelliteMenus()
                        Me.ReLoadCustomization()
                        Me.VerifyProductsVersion(True)
                    ElseIf e.Control And e.KeyCode = Keys.U Then

                    ElseIf e.KeyCode = Keys.F1 Then
                        Return
                    ElseIf e.Alt And e.KeyCode = Keys.A Then
                        WelraviaTrigger.PerformScheduleForm()
                    ElseIf e.Control And e.KeyCode = Keys.R And LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1 Then
                        ' After the ribbon configuration dialog, only the ribbon pages are
                        ' rebuilt; the application menu keeps its items.
                        WelraviaTrigger.PerformRibbonConfigurationForm()
                        Me.LoadRibbonConfiguration()
                    ElseIf e.Alt And e.KeyCode = Keys.Z Then
                        ' Closing goes through FormClosing, so Alt+Z also triggers the re-login
                        ' sequence.
                        Me.Close()
                    ElseIf e.KeyCode = Keys.Space Then
                        Bitacora("010120", 0)
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al presionar las teclas rápidas.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Per-user settings take priority. If there is no row for the login, or the row's UserName
    ''' differs from the login, the general configuration is used instead. Only non-empty
    ''' CultureFormat and Theme values overwrite the global customization. Apply runs even when no
    ''' configuration was found, which reapplies the current values. Errors are shown and not
    ''' rethrown.
    ''' </summary>
    Private Sub ReLoadCustomization()
        Dim Config99 As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo = Nothing
        Try
            Config99 = New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_CONFIG99().GetConfig(LORVAVEX.EVRERA.GLOBAL.gUsuario.Login)
            If Config99 Is Nothing OrElse Config99.UserName <> LORVAVEX.EVRERA.GLOBAL.gUsuario.Login Then
                Config99 = New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_CONFIG99().GetConfig()
            End If
            If Config99 IsNot Nothing Then
                If Not String.IsNullOrEmpty(Config99.CultureFormat) Then LORVAVEX.EVRERA.GLOBAL.Customization.CultureFormat = Config99.CultureFormat
                If Not String.IsNullOrEmpty(Config99.Theme) Then LORVAVEX.EVRERA.GLOBAL.Customization.Theme = Config99.Theme
            End If
            LORVAVEX.EVRERA.GLOBAL.Customization.Apply()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al cargar la configuración personalizada del usuario.{0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Load runs the initial sequence only when ValidarPermisosDelProyecto returns True. The
    ''' background version checker is started in either case. For users whose Nivel is not 1, alert
    ''' windows are pinned through AlertControl_FormLoad.
    ''' </summary>
    Private Sub xESM100010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Me.bEnableEvents) Then
            Me.bEnableEvents = False
            If (LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel <> 1) Then
                AddHandler MainAlertControl.FormLoad, AddressOf AlertControl_FormLoad
            End If
            Try
                Me.Text = My.Resources.RES_strings.MDI_FORM_CAPTION
                Me.blblForma.Caption = Me.Name
                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                ' Order matters here. Alerts are set up first, then InitData builds the menus that
                ' the later checks disable. The local license check may disable the whole ribbon.
                ' The satellite serial check disables expired products, and the version check may
                ' open the products form.
                If Me.ValidarPermisosDelProyecto Then
                    Me.IniAlertas()
                    Me.InitData()
                    Me.VerifyMinetraSerialKey()
                    Me.VerifyProductsSerialkey()
                    Me.VerifyProductsVersion(False)
                End If
                Dim startTime = System.DateTime.Now
                ' Worked example: with Load at 9:00, m_LastVerify becomes 9:20. The worker checks
                ' every five minutes and runs the first periodic check once twenty minutes have
                ' passed since 9:20, that is around 9:40. After that it runs roughly every 20 to
                ' 25 minutes.
                m_LastVerify = startTime.AddMinutes(20)
                ' As a background thread it does not keep the process alive once the foreground
                ' threads end.
                m_WorkerThread = New System.Threading.Thread(AddressOf LoadVerifyProductsVersion) With {.IsBackground = True}
                m_WorkerThread.Start()

                ' The relative path is resolved against the current working directory. The check
                ' comes after the verifications above, so the flag only affects later closes.
                If IO.File.Exists("upgradelicencia3.pnsa") Then
                    m_IsModuleUpgradeLicence = True
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al cargar datos del sistema.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.Cursor = Windows.Forms.Cursors.Default
                Me.bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub CtrL_Alertas1_ActionComplited(sender As Object, e As EventArgs) Handles CtrL_Alertas1.ActionComplited
        Me.ActivateButtons()
    End Sub

#Region "Alerts Module Functions"

    ''' <summary>
    ''' Handles the base form's ActivateControl event. It makes the alert panel prepared by
    ''' IniAlertas visible and hides the status-bar indicator that announced pending alerts.
    ''' </summary>
    Private Sub ActivateAlertControl() Handles MyBase.ActivateControl
        Me.CtrL_Alertas1.controlIsVisible = True
        Me.CtrL_Alertas1.Visible = True
        Me.AlertBarStaticItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    End Sub
#End Region

#Region "Ribbon Buttons Handler"

    ''' <summary>
    ''' When the global ForceUseOldEncrypt flag is set, the password is changed through ChPass_.
    ''' Otherwise the change-password dialog is opened for the current login.
    ''' </summary>
    Private Sub ChangePasswordBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChangePasswordBarButtonItem.ItemClick
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Cambiando la contraseña de acceso.")
                If (LORVAVEX.EVRERA.GLOBAL.ForceUseOldEncrypt = True) Then
                    LORVAVEX.EVRERA.Funciones.ChPass_(LORVAVEX.EVRERA.GLOBAL.gUsuario)
                Else
                    Dim changePasswordForm As New LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms.xChangePassword
                    changePasswordForm.UserLogin = LORVAVEX.EVRERA.GLOBAL.gUsuario.Login
                    changePasswordForm.ShowDialog()
                End If
                Me.SetProgramMessage(String.Empty)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al intentar cambiar la contraseña de acceso.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Goes through FormClosing, so the exit button also triggers the re-login sequence.
    ''' </summary>
    Private Sub ExitBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarButtonItem.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attached with AddHandler in CreateMenuSubItems to every generated button. The sender must be
    ''' exactly a RibbonBarManager, and the Tag of its pressed link's item holds the menu id set
    ''' when the button was built. Only a positive numeric tag proceeds; for example, Tag 37 loads
    ''' option 37. After the option runs, the execution is logged with the item caption and the
    ''' active alerts are queried again.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                If sender IsNot Nothing AndAlso GetType(DevExpress.XtraBars.Ribbon.RibbonBarManager).Equals(sender.GetType) Then
                    Dim objID As Object = (CType(sender, DevExpress.XtraBars.Ribbon.RibbonBarManager).PressedLink.Item.Tag)
                    Dim menuOptionID As Integer
                    If (objID IsNot Nothing AndAlso IsNumeric(objID) AndAlso CInt(objID) > 0) Then
                        menuOptionID = CInt(objID)
                        Dim menuoption As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuOptionInfo = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU_FILE).GetMenuOption(menuOptionID)
                        Me.SetProgramMessage(String.Format("Ejecutando opción de menú: {0}", menuoption.ShortDescription))
                        ' An option that is not found, or has Id 0 or less, is not run or logged.
                        If (menuoption IsNot Nothing AndAlso menuoption.Id > 0) Then
                            Me.CLS_EXEC_MENU_OPTIONS.ExecuteOptionMenu(menuoption, 1, 0)
                            Dim bitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
                            bitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Operations, String.Format("Se ha ejecutado la opción: {0}", e.Item.Caption))
                            CtrL_Alertas1.GetActiveAlerts()
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al ejecutar la opción.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ProgramInfoBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ProgramInfoBarButtonItem.ItemClick
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Ejecutando opción de menú: Acerca de Minetra Welravia 2.0")
                WelraviaTrigger.PerformAboutUs()
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al mostrar la información del programa.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Attached by GetShortcutConfiguration to every shortcut item. GetExtendedNavBarItem is
    ''' resolved late-bound on the sender and cast to ShortcutEntry. A positive menu option id runs
    ''' that option the same way a menu click does. Otherwise the entry's ExecuteFile is started as
    ''' a process when the file exists, and a message with the trimmed path is shown when it does
    ''' not.
    ''' </summary>
    Private Sub ShortcutNavBarItem_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs)
        Dim studer_nav_bar_item As ShortcutEntry
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                If sender IsNot Nothing AndAlso (Not sender.GetExtendedNavBarItem Is Nothing) Then
                    studer_nav_bar_item = CType(sender.GetExtendedNavBarItem, ShortcutEntry)
                    Me.SetProgramMessage(String.Format("Ejecutando opción de menú: {0}", studer_nav_bar_item.Name))
                    If (studer_nav_bar_item.GetMenuOptionID > 0) Then
                        Dim menuoption As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuOptionInfo = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU_FILE).GetMenuOption(studer_nav_bar_item.GetMenuOptionID)
                        If (menuoption IsNot Nothing AndAlso menuoption.Id > 0) Then
                            Me.CLS_EXEC_MENU_OPTIONS.ExecuteOptionMenu(menuoption, 1, 0)
                            Dim bitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
                            bitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Operations, String.Format("Se ha ejecutado la opción: {0}", e.Link.Caption))
                        End If
                    Else
                        ' File.Exists returns False for an empty or invalid path, so an entry with
                        ' no option and no file only produces the message.
                        If System.IO.File.Exists(studer_nav_bar_item.GetExecuteFile) Then
                            Dim ps As New ProcessStartInfo(studer_nav_bar_item.GetExecuteFile)
                            Dim lprocess As New Process
                            lprocess.StartInfo = ps
                            lprocess.Start()
                        Else
                            MessageBox.Show(String.Format("El archivo: {0} no se ha localizado, verifique la configuración.", Trim(studer_nav_bar_item.GetExecuteFile)))
                        End If
                    End If
                    studer_nav_bar_item = Nothing
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al ejecutar la opción.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passing Nothing tells UserShortcutConfiguration to create a new entry instead of editing
    ''' one.
    ''' </summary>
    Private Sub AddShortcutNavBarItem_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles AddShortcutNavBarItem.LinkClicked
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Agregando acceso directo personalizado.")
                Me.UserShortcutConfiguration(Nothing)
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al ejecutar la opción.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Right-clicks are hit-tested in control coordinates. A link hit remembers the link and opens
    ''' the item menu (open, delete, properties). A hit on the user shortcut group outside any link
    ''' opens the group menu. Any other hit does nothing.
    ''' </summary>
    Private Sub UserShortcutNavBarControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UserShortcutNavBarControl.MouseUp
        Try
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                Dim pt As New Point(e.X, e.Y)
                Dim info As DevExpress.XtraNavBar.NavBarHitInfo = Me.UserShortcutNavBarControl.CalcHitInfo(pt)
                If (info IsNot Nothing) Then
                    If (info.Link IsNot Nothing) Then
                        Me.m_SelectedLink = info.Link
                        Me.ExtendedNavBarItemContextMenuStrip.Show(Me.UserShortcutNavBarControl, pt)
                    ElseIf (info.Group IsNot Nothing AndAlso info.Group Is Me.UserShortcutNavBarGroup) Then
                        Me.UserShortcutContextMenuStrip.Show(Me.UserShortcutNavBarControl, pt)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al mostrar el menú contextual.{0}Intente nuevamente.", ex.Message))
        End Try
    End Sub

    Private Sub NuevoAccesoDirectoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuevoAccesoDirectoToolStripMenuItem.Click
        ' Reuses the add handler with the add item's first link, so that item must have at least
        ' one link in the nav bar.
        Me.AddShortcutNavBarItem_LinkClicked(Me.AddShortcutNavBarItem, New DevExpress.XtraNavBar.NavBarLinkEventArgs(Me.AddShortcutNavBarItem.Links(0)))
    End Sub

    ''' <summary>
    ''' PerformClick raises the item's LinkClicked event and reaches ShortcutNavBarItem_LinkClicked,
    ''' which applies its own bEnableEvents guard.
    ''' </summary>
    Private Sub AbrirToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbrirToolStripMenuItem.Click
        If (Not Me.m_SelectedLink Is Nothing) Then
            Me.m_SelectedLink.PerformClick()
        End If
        Me.m_SelectedLink = Nothing
    End Sub

    ''' <summary>
    ''' Only links whose Tag is a ShortcutEntry, which GetShortcutConfiguration sets, can be
    ''' deleted; other links are ignored silently. After the deletion the shortcut group is reloaded
    ''' from storage, so the bar matches the stored list.
    ''' </summary>
    Private Sub BorrarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorrarToolStripMenuItem.Click
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                Me.SetProgramMessage("Eliminando acceso directo.")
                If (Not Me.m_SelectedLink Is Nothing AndAlso Not Me.m_SelectedLink.Item.Tag Is Nothing AndAlso TypeOf (Me.m_SelectedLink.Item.Tag) Is ShortcutEntry) Then
                    CType(Me.m_SelectedLink.Item.Tag, ShortcutEntry).DeleteNavBarItem()
                    MessageBox.Show("Se ha eliminado el acceso directo.", "Mensaje de confirmación exitosa.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.m_SelectedLink = Nothing
                    Me.GetShortcutConfiguration()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al eliminar la opción personalizada.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the existing entry so the editor opens in edit mode. A saved change reloads the group
    ''' inside UserShortcutConfiguration.
    ''' </summary>
    Private Sub PropiedadesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PropiedadesToolStripMenuItem.Click
        If (Me.bEnableEvents = True) Then
            Me.bEnableEvents = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            Try
                If (Not Me.m_SelectedLink Is Nothing AndAlso Not Me.m_SelectedLink.Item.Tag Is Nothing AndAlso TypeOf (Me.m_SelectedLink.Item.Tag) Is ShortcutEntry) Then
                    Me.SetProgramMessage("Modificar las propiedades del acceso directo.")
                    Me.UserShortcutConfiguration(CType(Me.m_SelectedLink.Item.Tag, ShortcutEntry))
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Ocurrió un error al eliminar la opción personalizada.{0}Intente nuevamente.", ex.Message))
            Finally
                Me.SetProgramMessage(String.Empty)
                Me.bEnableEvents = True
                Me.Cursor = Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' SelectedPageChanging fires before the change, so SelectedPage still holds the page being
    ''' left.
    ''' </summary>
    Private Sub RibbonControl_SelectedPageChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageChangingEventArgs) Handles RibbonControl.SelectedPageChanging
        'Captura la pagina actual
        Me.m_ActualRibbonPage = Me.RibbonControl.SelectedPage
    End Sub

    ''' <summary>
    ''' When a child form's ribbon is unmerged, the remembered page is selected again. The Contains
    ''' check skips a page that has since been removed, for example by LoadRibbonConfiguration
    ''' clearing all pages.
    ''' </summary>
    Private Sub RibbonControl_BeforeUnMerge(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonMergeEventArgs) Handles RibbonControl.BeforeUnMerge
        If (Not Me.m_ActualRibbonPage Is Nothing AndAlso Me.RibbonControl.Pages.Contains(Me.m_ActualRibbonPage) = True) Then
            Me.RibbonControl.SelectedPage = Me.m_ActualRibbonPage
        End If
    End Sub

    ''' <summary>
    ''' Runs the startup option named in the client configuration; an id of 0 or less runs nothing.
    ''' It is the last step of InitData, so the option executor built by SetMenuConfiguration
    ''' already exists. Errors are shown as a warning.
    ''' </summary>
    Private Sub LoadOptionType()
        Try
            Dim id As Integer = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration().GetOptionType()
            If id > 0 Then
                Dim menuoption As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuOptionInfo = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU_FILE).GetMenuOption(id)
                Me.SetProgramMessage(String.Format("Ejecutando opción de menú: {0}", menuoption.ShortDescription))
                If (menuoption IsNot Nothing AndAlso menuoption.Id > 0) Then
                    Me.CLS_EXEC_MENU_OPTIONS.ExecuteOptionMenu(menuoption, 1, 0)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Warning")
        End Try
    End Sub

#End Region

#Region "User Modifications Alert Module"

    ''' <summary>
    ''' Registers the alert control with the base form. When VerifyNewAlerts returns at least one
    ''' alert, the alerts are loaded into the hidden panel and the status-bar indicator is shown;
    ''' ActivateAlertControl later reveals the panel. Errors are rethrown to the caller.
    ''' </summary>
    Private Sub IniAlertas()
        Try
            Me.AlertControl = Me.CtrL_Alertas1
            Dim newAlerts As List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_AlertasConfigInfo) = (New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_AlertasConfigBAL).VerifyNewAlerts
            If (newAlerts IsNot Nothing AndAlso newAlerts.Count >= 1) Then
                With Me.CtrL_Alertas1
                    .Visible = False
                    .controlIsVisible = False
                    .Alertas = newAlerts
                End With
                Me.AlertBarStaticItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                Me.CtrL_Alertas1.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Validate Project DB Permissions and take a session"

    ''' <summary>
    ''' Initials equal to "sa" in any letter case skip the check and return True. Otherwise there
    ''' are at most two checks. Trace: no permission, switch form, nTry becomes 1; no permission
    ''' again, switch form, nTry becomes 0; then the message, Application.Exit and False. Permission
    ''' on either check returns True at once.
    ''' </summary>
    Private Function ValidarPermisosDelProyecto() As Boolean
        If (String.Compare(LORVAVEX.EVRERA.GLOBAL.gUsuario.Iniciales, "sa", True) <> 0) Then
            Dim nTry As Integer = 2
            Dim projectPermit As New LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer.CLS_ProjectPermit
            While nTry > 0
                If (projectPermit.UserHasPermitionToProject(LORVAVEX.EVRERA.GLOBAL.gUsuario.Iniciales, CInt(LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode)) = False) Then
                    'El usuario no tiene permisos para ingresar al proyecto, se despliega la pantalla 
                    'para el ingreso al proyecto:
                    Me.ExecuteProjectSwitchForm()
                Else
                    Return True
                End If
                nTry -= 1
            End While
            If nTry <= 0 Then
                MessageBox.Show("No tiene permisos para ver esta base de datos.")
                ' Application.Exit only asks the message loops to end. Returning False keeps Load
                ' from running the initialisation.
                Application.Exit()
                Return False
            End If
        End If
        Return True
    End Function

#End Region

#Region "SetUpMessageFunction"

    ''' <summary>
    ''' Lets other forms suspend or resume this form's handlers, since every guarded handler checks
    ''' bEnableEvents before doing anything.
    ''' </summary>
    Public Sub SetEnableEvents(ByVal zvalue As Boolean)
        Me.bEnableEvents = zvalue
    End Sub

#End Region

    ''' <summary>
    ''' Called from InitData. Result codes: 0 continues; -1 shows the five-user message and ends the
    ''' program; 1 to 21 show ErrorDialog and then continue; any other non-zero value shows the
    ''' corrupt-data message and ends. A missing user, or an ID of 0 or less, ends the program at
    ''' once. End stops execution without running FormClosing.
    ''' </summary>
    Private Sub VerifyUserDuplicity()
        Try
            If (LORVAVEX.EVRERA.GLOBAL.gUsuario IsNot Nothing AndAlso LORVAVEX.EVRERA.GLOBAL.gUsuario.ID > 0) Then
                Me.SetProgramMessage("Verificando duplicidad de sesiones.")
                Dim sSessionID As String = String.Empty
                Dim lErr As Integer = 0
                lErr = funciones.ChechSessionsLicences(
                LORVAVEX.EVRERA.GLOBAL.gUsuario, LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS, sSessionID, SessionCheckType.Duplicity)
                ' The session id returned by the check is stored on the global user before the
                ' result code is examined, so it is kept even for the error codes that continue.
                LORVAVEX.EVRERA.GLOBAL.gUsuario.IniSesion = sSessionID
                If lErr = -1 Then
                    MessageBox.Show("Ya hay cinco usuarios conectados, no podrá entrar a Welravia", LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
                If (lErr <> 0) Then
                    ' Example: a result of 5 shows the dialog and continues; 22 falls to the
                    ' corrupt-data branch and ends the program.
                    If (lErr >= 1 And lErr <= 21) Then
                        With New ErrorDialog()
                            .xVerifyDuplicityForm.Text = "El sistema detectó que el programa está iniciando desde otro punto."
                            .ShowDialog(Me)
                            .Dispose()
                        End With
                    Else
                        MessageBox.Show("La información se encuentra corrupta.", LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    End If
                End If
            Else
                End
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al momento de verificar la duplicidad de sesiones.{0}Este error será reportado al administrador del programa, si el error persiste contacte al administrador.", ex.Message))
        End Try
    End Sub

#Region "Set Configuration Functions"

    ''' <summary>
    ''' Rebuilds the application menu from scratch. A new executor is created, all ribbon items and
    ''' status-bar links are cleared, the fixed status-bar items are linked again, the user's
    ''' permissions are loaded, and the menu tree is built. A failure is shown and reported through
    ''' push_error_; the progress item is hidden in every case.
    ''' </summary>
    Public Sub SetMenuConfiguration()
        Try
            Me.ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Me.CLS_EXEC_MENU_OPTIONS = New LORVAVEX.MINETRA.WinForms.Welravia.CLS_EXEC_MENU_OPTIONS()
            Me.CLS_EXEC_MENU_OPTIONS.ParentForm = Me
            Me.MainApplicationMenu.ClearLinks()
            ' Clearing Items drops every bar item, including the menu items generated by earlier
            ' builds. That is why the status-bar items are linked again below and the menus are
            ' generated anew.
            Me.RibbonControl.Items.Clear()
            Me.RibbonControl.StatusBar.ItemLinks.Clear()
            ' The order of the Add calls sets the left-to-right order of the status-bar items.
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.blblForma)
            If (Me.RibbonControl.Items.Contains(Me.blblForma)) Then
                Me.RibbonControl.Items.Add(Me.blblForma)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.blblVersion)
            If (Me.RibbonControl.Items.Contains(Me.blblVersion)) Then
                Me.RibbonControl.Items.Add(Me.blblVersion)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.blblUsuario)
            If (Me.RibbonControl.Items.Contains(Me.blblUsuario)) Then
                Me.RibbonControl.Items.Add(Me.blblUsuario)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.blblProyecto)
            If (Me.RibbonControl.Items.Contains(Me.blblProyecto)) Then
                Me.RibbonControl.Items.Add(Me.blblProyecto)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
            If (Me.RibbonControl.Items.Contains(Me.ProgramMessageBarStaticItem)) Then
                Me.RibbonControl.Items.Add(Me.ProgramMessageBarStaticItem)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.MailboxBarStaticItem)
            If (Me.RibbonControl.Items.Contains(Me.MailboxBarStaticItem)) Then
                Me.RibbonControl.Items.Add(Me.MailboxBarStaticItem)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.FlagsBarStaticItem)
            If (Me.RibbonControl.Items.Contains(Me.FlagsBarStaticItem)) Then
                Me.RibbonControl.Items.Add(Me.FlagsBarStaticItem)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.ProgressBarEditItem)
            If (Me.RibbonControl.Items.Contains(Me.ProgressBarEditItem)) Then
                Me.RibbonControl.Items.Add(Me.ProgressBarEditItem)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.AlertBarStaticItem)
            If (Me.RibbonControl.Items.Contains(Me.AlertBarStaticItem)) Then
                Me.RibbonControl.Items.Add(Me.AlertBarStaticItem)
            End If
            Me.RibbonControl.StatusBar.ItemLinks.Add(Me.ActualTimeBarStaticItem)
            If (Me.RibbonControl.Items.Contains(Me.ActualTimeBarStaticItem)) Then
                Me.RibbonControl.Items.Add(Me.ActualTimeBarStaticItem)
            End If
            Me.m_clsMenuPermitions = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MenuPermitions
            ' Permissions are looked up by initials, position code and group code. They must be
            ' loaded before LoadApplicationMenu, because HasPermision reads m_soft while the tree
            ' is built.
            Me.m_soft = Me.m_clsMenuPermitions.GetAllUserPermitionsV2(LORVAVEX.EVRERA.GLOBAL.gUsuario.Iniciales, LORVAVEX.EVRERA.GLOBAL.gUsuario.PositionCode, LORVAVEX.EVRERA.GLOBAL.gUsuario.GroupCode)
            Me.SetProgramMessage(String.Format("Obteniendo la configuración de menú para el usuario: {0}", LORVAVEX.EVRERA.GLOBAL.gUsuario.Nombre))
            Me.LoadApplicationMenu()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al establecer la configuración del menú.{0}Intente nuevamente.", ex.Message))
            Call LORVAVEX.EVRERA.Funciones.push_error_(LORVAVEX.EVRERA.GLOBAL.gUsuario, ex)
        Finally
            Me.ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End Try
    End Sub

    ''' <summary>
    ''' Requires m_clsMenu from InitData. The tree is built from the root head id 0, then the fixed
    ''' system submenu (change password, program info) and the exit button are appended after the
    ''' generated entries. The dictionary is replaced, so items from earlier builds are no longer
    ''' targeted by DisableSatellite.
    ''' </summary>
    Private Sub LoadApplicationMenu()
        Try
            Me.SetProgramMessage("Cargando Menú Principal.")
            Me.m_menu = Me.m_clsMenu.GetMenu()

            Dim clsMenuFile As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU_FILE
            ' Loaded before the tree is built, because CreateMenuSubItems calls GetOptionImage,
            ' which reads this table.
            Me.m_Shortcuts = clsMenuFile.GetOptionTableForUser(LORVAVEX.EVRERA.GLOBAL.gUsuario)
            Me.m_dctSatelliteHeadMenusActive = New Dictionary(Of Object, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuInfo)
            If (Me.m_menu IsNot Nothing AndAlso Me.m_menu.Rows.Count > 0) Then
                Me.SetProgramMessage("Configurando Menú Principal.")
                Me.CreateMenuSubItems(Nothing, Nothing, 0, Me.MainApplicationMenu)
            End If
            Me.CtrL_Alertas1.GetActiveAlerts()
            ' The system submenu is cleared before the items are added again, so repeated rebuilds
            ' do not duplicate its links.
            Me.MenuSysConfigBarSubItem.ItemLinks.Clear()
            Dim bitems() As DevExpress.XtraBars.BarItem = {Me.ChangePasswordBarButtonItem, Me.ProgramInfoBarButtonItem}
            Me.MenuSysConfigBarSubItem.AddItems(bitems)
            Dim MenuBitems() As DevExpress.XtraBars.BarItem = {Me.MenuSysConfigBarSubItem, Me.ExitBarButtonItem}
            Me.MainApplicationMenu.AddItems(MenuBitems)
            ' These fixed items are registered with the ribbon again after SetMenuConfiguration
            ' cleared its items. The Contains checks keep each item from being registered twice.
            If (Not Me.RibbonControl.Items.Contains(Me.ChangePasswordBarButtonItem)) Then Me.RibbonControl.Items.Add(Me.ChangePasswordBarButtonItem)
            If (Not Me.RibbonControl.Items.Contains(Me.ProgramInfoBarButtonItem)) Then Me.RibbonControl.Items.Add(Me.ProgramInfoBarButtonItem)
            If (Not Me.RibbonControl.Items.Contains(Me.ExitBarButtonItem)) Then Me.RibbonControl.Items.Add(Me.ExitBarButtonItem)
            If (Not Me.RibbonControl.Items.Contains(Me.MenuSysConfigBarSubItem)) Then Me.RibbonControl.Items.Add(Me.MenuSysConfigBarSubItem)
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al configurar el menú principal. {0}Intente nuevamente.", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Recursive builder. It takes the rows whose HEAD_ID equals menuheadid, in MENU_ID order, and
    ''' keeps only permitted ones. An OPTION_ID of 0 makes a BarSubItem and recurses with that row's
    ''' ID; any other row makes a BarButtonItem wired to MenuItem_Click. Every item is registered
    ''' with the ribbon, so GetMenuButton can find it by Tag, and with the satellite dictionary, so
    ''' DisableSatellite can reach it. An error is shown and ends the current level.
    ''' </summary>
    Private Sub CreateMenuSubItems(ByVal soft As DataTable, ByVal menu As DataTable, ByVal menuheadid As Integer, ByVal menuControl As Object)
        Try
            If (menuControl IsNot Nothing AndAlso GetType(DevExpress.XtraBars.Ribbon.ApplicationMenu).Equals(menuControl.GetType)) OrElse (GetType(DevExpress.XtraBars.BarSubItem).Equals(menuControl.GetType)) Then
                ' Each level starts its own letter sequence, and only permitted rows use a letter.
                ' Permitted items are captioned "A. ", "B. ", "C. " in MENU_ID order, and skipped
                ' rows leave no gap.
                Dim menuKey As String = "A"
                Dim rowMenus() As DataRow = Me.m_menu.Select(String.Format("{0}={1}", "HEAD_ID", menuheadid), "MENU_ID", DataViewRowState.CurrentRows)
                If (rowMenus IsNot Nothing AndAlso rowMenus.Length > 0) Then
                    For Each RowMenusItem As DataRow In rowMenus
                        Dim menuid As Integer = CInt(RowMenusItem("ID"))
                        Dim ItemHasPermision As Boolean = Me.HasPermision(menuid)
                        If (ItemHasPermision = True) Then
                            ' A null OPTION_ID is treated like a non-zero one, so such a row
                            ' becomes a button.
                            If (Not IsDBNull(RowMenusItem("OPTION_ID")) AndAlso RowMenusItem("OPTION_ID") = 0) Then
                                Dim RibbonMenuHead As New DevExpress.XtraBars.BarSubItem
                                ' The item Id is the menu id plus 1000, for example 42 gives 1042.
                                ' Heads and buttons use the same formula and the same name prefix.
                                RibbonMenuHead.Id = menuid + 1000
                                RibbonMenuHead.Name = String.Format("RibbonMenuHead{0}", RowMenusItem("ID").ToString.Trim)
                                RibbonMenuHead.Caption = String.Format("{0}. {1}", menuKey, RowMenusItem("TEXTO").ToString.Trim)
                                RibbonMenuHead.Description = RowMenusItem("LONG_DESC").ToString.Trim
                                ' The raw menu id is kept in Tag. GetMenuButton and MenuItem_Click
                                ' read it back from there.
                                RibbonMenuHead.Tag = menuid
                                RibbonMenuHead.LargeImageIndex = 30
                                RibbonMenuHead.ImageIndex = 11
                                RibbonMenuHead.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextInMenu
                                RibbonMenuHead.AllowRightClickInMenu = False
                                Me.m_dctSatelliteHeadMenusActive.Add(RibbonMenuHead, Me.m_clsMenu.GetMenuInfo(RowMenusItem))
                                Me.RibbonControl.Items.Add(RibbonMenuHead)
                                ' At the root the item is linked into the ApplicationMenu. Inside
                                ' a submenu it is linked into the BarSubItem and also recorded in
                                ' its LinksPersistInfo.
                                If (GetType(DevExpress.XtraBars.Ribbon.ApplicationMenu).Equals(menuControl.GetType)) Then
                                    CType(menuControl, DevExpress.XtraBars.Ribbon.ApplicationMenu).ItemLinks.Add(RibbonMenuHead)
                                ElseIf (GetType(DevExpress.XtraBars.BarSubItem).Equals(menuControl.GetType)) Then
                                    CType(menuControl, DevExpress.XtraBars.BarSubItem).ItemLinks.Add(RibbonMenuHead)
                                    CType(menuControl, DevExpress.XtraBars.BarSubItem).LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(RibbonMenuHead))
                                End If
                                ' Recursion uses this row's ID as the new head id, so the tree
                                ' depth follows the data.
                                Me.CreateMenuSubItems(Me.m_menu, Nothing, CInt(RowMenusItem("ID")), RibbonMenuHead)
                            Else
                                Dim RibbonMenuButton As New DevExpress.XtraBars.BarButtonItem
                                With RibbonMenuButton
                                    .Id = menuid + 1000
                                    .Name = String.Format("RibbonMenuHead{0}", RowMenusItem("ID").ToString.Trim)
                                    .Caption = String.Format("{0}. {1}", menuKey, RowMenusItem("TEXTO").ToString.Trim)
                                    .Description = RowMenusItem("LONG_DESC").ToString.Trim
                                    .Tag = menuid
                                    .ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Default
                                    .AllowRightClickInMenu = False
                                    Dim optionImage As Image = Me.GetOptionImage(menuid)
                                    If (optionImage IsNot Nothing) Then
                                        ' The index is the image count before the image is added,
                                        ' so it points at the image just appended. For example,
                                        ' with 35 images already in the list, the new image and
                                        ' the index are both 35. The small list is counted
                                        ' separately because its size can differ.
                                        Dim imageIndex As Integer = Me.LargeImage.Images.Count
                                        Me.LargeImage.AddImage(optionImage)
                                        .LargeImageIndex = imageIndex
                                        imageIndex = Me.SmallImageStatus.Images.Count
                                        Me.SmallImageStatus.AddImage(optionImage)
                                        .ImageIndex = imageIndex
                                    Else
                                        ' Fixed image-list positions are used when the option has
                                        ' no stored picture; heads use their own pair of
                                        ' positions.
                                        .LargeImageIndex = 29
                                        .ImageIndex = 10
                                    End If
                                End With
                                AddHandler RibbonMenuButton.ItemClick, AddressOf MenuItem_Click
                                Me.m_dctSatelliteHeadMenusActive.Add(RibbonMenuButton, Me.m_clsMenu.GetMenuInfo(RowMenusItem))
                                Me.RibbonControl.Items.Add(RibbonMenuButton)

                                If (GetType(DevExpress.XtraBars.Ribbon.ApplicationMenu).Equals(menuControl.GetType)) Then
                                    CType(menuControl, DevExpress.XtraBars.Ribbon.ApplicationMenu).ItemLinks.Add(RibbonMenuButton)
                                ElseIf (GetType(DevExpress.XtraBars.BarSubItem).Equals(menuControl.GetType)) Then
                                    CType(menuControl, DevExpress.XtraBars.BarSubItem).ItemLinks.Add(RibbonMenuButton)
                                    CType(menuControl, DevExpress.XtraBars.BarSubItem).LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(RibbonMenuButton))
                                End If
                            End If
                            ' Moves to the next character code for the next permitted item at this
                            ' level.
                            menuKey = Chr(Asc(menuKey) + 1)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al asignar los componentes del menú.{0}Intente nuevamente.", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when m_soft holds at least one row for the id with TIENE_PERMISOS greater
    ''' than 0. No rows, or a filter error (which is shown), gives False.
    ''' </summary>
    Private Function HasPermision(ByVal menuid As Integer) As Boolean
        Try
            Dim flt1 As String = String.Format("ITEM_ID={0} AND TIENE_PERMISOS > 0", menuid)
            Dim rowOption() As DataRow = Me.m_soft.Select(flt1, String.Empty, DataViewRowState.CurrentRows)
            If (rowOption IsNot Nothing AndAlso rowOption.Length > 0) Then
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al mostrar el icono de la opción.{0}Intente nuevamente.", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Decodes the IMAGEN bytes of the first m_Shortcuts row whose ID matches. It returns Nothing
    ''' when there is no row, the value is DBNull, or decoding fails; a failure is also shown to the
    ''' user.
    ''' </summary>
    Private Function GetOptionImage(ByVal menuid As Integer) As Image
        Dim returnValue As Image = Nothing
        Try
            Dim rowsImages() As DataRow = Me.m_Shortcuts.Select(String.Format("ID={0}", menuid), String.Empty, DataViewRowState.CurrentRows)
            If (rowsImages IsNot Nothing AndAlso rowsImages.Length > 0) Then
                If (Not IsDBNull(rowsImages(0).Item("IMAGEN"))) Then
                    Dim Buff As Byte() = CType(rowsImages(0).Item("IMAGEN"), Byte())
                    ' The stream is created over the buffer, and Write puts the same bytes back,
                    ' which leaves the position at the end. Resetting Position to 0 is needed so
                    ' Image.FromStream reads from the start.
                    Dim IBuff As New IO.MemoryStream(Buff, 0, Buff.Length)
                    IBuff.Write(Buff, 0, Buff.Length)
                    IBuff.Position = 0
                    returnValue = Image.FromStream(IBuff)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al mostrar el icono de la opción.{0}Intente nuevamente.", ex.Message))
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Rebuilds the ribbon pages as three levels linked through ORI_JUEG_COD to a parent ID. Rows
    ''' with a null ORI_JUEG_COD are pages, their children are groups, and the grandchildren name
    ''' buttons through MODU_COD. Buttons are not created here: the existing menu buttons are found
    ''' with GetMenuButton, so SetMenuConfiguration must run first. An id without permission, or
    ''' without a matching button, gets no link.
    ''' </summary>
    Private Sub LoadRibbonConfiguration()
        Try
            Me.SetProgramMessage("Cargando menú superior.")
            Dim m_ribbonConfig As DataTable = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_RibbonConfiguration).GetSimpleTable
            ' This local table hides the field of the same name. It is a fresh menu read, used
            ' here only for the tooltip texts.
            Dim m_menu As DataTable = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU).GetMenu

            ' Group links and groups are cleared before the pages themselves, so no links are left
            ' attached to removed groups.
            For Each OriJueg As DevExpress.XtraBars.Ribbon.RibbonPage In Me.RibbonControl.Pages
                For Each DefGrupoJueg As DevExpress.XtraBars.Ribbon.RibbonPageGroup In OriJueg.Groups
                    DefGrupoJueg.ItemLinks.Clear()
                Next
                OriJueg.Groups.Clear()
            Next
            Me.RibbonControl.Pages.Clear()

            If (Not m_ribbonConfig Is Nothing AndAlso m_ribbonConfig.Rows.Count > 0) Then
                ' All selected rows have a null ORI_JUEG_COD, so the page order is in effect
                ' decided by DEF_ORI_COD alone.
                Dim ListaPadre() As DataRow = m_ribbonConfig.Select(String.Format("{0} IS NULL", "ORI_JUEG_COD"), String.Format("{0} ASC, {1} ASC", "ORI_JUEG_COD", "DEF_ORI_COD"), DataViewRowState.CurrentRows)
                If (ListaPadre IsNot Nothing) AndAlso (ListaPadre.Length > 0) Then
                    For Each RowItemHeader As DataRow In ListaPadre
                        Dim Jueg As New DevExpress.XtraBars.Ribbon.RibbonPage(RowItemHeader.Item("LONG_DESC").ToString.Trim)
                        Me.RibbonControl.Pages.Add(Jueg)
                        ' Example: a page row with ID 3 takes as its groups the rows whose
                        ' ORI_JUEG_COD is 3, ordered by DEF_ORI_COD.
                        Dim GruposHead() As DataRow = m_ribbonConfig.Select(String.Format("{0}={1}", "ORI_JUEG_COD", RowItemHeader.Item("ID")), "DEF_ORI_COD", DataViewRowState.CurrentRows)
                        If (GruposHead IsNot Nothing) Then
                            If (GruposHead.Length > 0) Then
                                For Each DefGrupo As DataRow In GruposHead
                                    Dim DefGrupoSup As New DevExpress.XtraBars.Ribbon.RibbonPageGroup(DefGrupo.Item("LONG_DESC").ToString.Trim)
                                    Jueg.Groups.Add(DefGrupoSup)
                                    Dim ListaHijos() As DataRow = m_ribbonConfig.Select(String.Format("{0}={1}", "ORI_JUEG_COD", DefGrupo.Item("ID")), "DEF_ORI_COD", DataViewRowState.CurrentRows)
                                    If Not ListaHijos Is Nothing AndAlso ListaHijos.Length > 0 Then
                                        For Each ListaHijosItem As DataRow In ListaHijos
                                            ' MODU_COD is used as a menu id. A button can
                                            ' therefore appear both in the application menu and on
                                            ' a ribbon page, as two links to the same item.
                                            If (Me.HasPermision(CInt(ListaHijosItem.Item("MODU_COD")))) Then
                                                Dim BtnJuegListaHijosItem As DevExpress.XtraBars.BarButtonItem = Me.GetMenuButton(CInt(ListaHijosItem.Item("MODU_COD")))
                                                ' Tooltip errors are swallowed so that a missing
                                                ' description never blocks the link. When no button
                                                ' was found, reading its Caption throws here, and
                                                ' the Nothing check below then skips the link.
                                                Try
                                                    Dim m_Menu_row() As DataRow = m_menu.Select(String.Format("{0}={1}", "ID", ListaHijosItem.Item("MODU_COD")))
                                                    If (Not m_Menu_row Is Nothing) AndAlso (m_Menu_row.Count > 0) Then
                                                        If (Not String.IsNullOrWhiteSpace(m_Menu_row(0)("LONG_DESC").ToString())) Then
                                                            Dim setupargs_menu_head As New DevExpress.Utils.SuperToolTipSetupArgs
                                                            With setupargs_menu_head
                                                                .Title.Text = BtnJuegListaHijosItem.Caption
                                                                .Contents.Text = m_Menu_row(0).Item("LONG_DESC").ToString.Trim
                                                                .Footer.Text = ""
                                                                .ShowFooterSeparator = True
                                                            End With
                                                            BtnJuegListaHijosItem.SuperTip = New DevExpress.Utils.SuperToolTip
                                                            BtnJuegListaHijosItem.SuperTip.Setup(setupargs_menu_head)
                                                        End If
                                                    End If
                                                Catch ex As Exception
                                                End Try
                                                If (Not BtnJuegListaHijosItem Is Nothing) Then DefGrupoSup.ItemLinks.Add(BtnJuegListaHijosItem)
                                            End If
                                        Next
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If

            ' Runs after every page is filled, so pages and groups that received no permitted
            ' buttons are hidden.
            Me.OcultarPaginasGruposVacios()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al configurar el menú superior.{0}Intente nuevamente.", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Scans every ribbon item for exactly the BarButtonItem type whose Tag is numeric and equals
    ''' the id. The first match wins, and Nothing is returned when there is none. Submenu heads
    ''' carry the same kind of Tag but are left out by the exact type check.
    ''' </summary>
    Private Function GetMenuButton(ByVal IdEjec As Integer) As DevExpress.XtraBars.BarButtonItem
        Dim objValiable As Object
        Dim returnValue As DevExpress.XtraBars.BarButtonItem = Nothing
        Try
            For Each objValiable In Me.RibbonControl.Items
                If (GetType(DevExpress.XtraBars.BarButtonItem).Equals(objValiable.GetType)) Then
                    Dim Boton As DevExpress.XtraBars.BarButtonItem = CType(objValiable, DevExpress.XtraBars.BarButtonItem)
                    If (Not Boton.Tag Is Nothing) AndAlso (IsNumeric(Boton.Tag)) AndAlso (CInt(Boton.Tag) = IdEjec) Then
                        returnValue = CType(objValiable, DevExpress.XtraBars.BarButtonItem)
                        Exit For
                    Else
                        Boton = Nothing
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al obtener el menú principal.{0}Intente nuevamente.", ex.Message))
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Searches, ignoring case, for a submenu caption that contains "MODULO DE " followed by the
    ''' search text. A substring match is used because generated captions carry a letter prefix; for
    ''' example, a search for "ventas" matches "B. Modulo de Ventas".
    ''' </summary>
    Private Function GetMenuSubItem(ByVal cadsearch As String) As DevExpress.XtraBars.BarSubItem
        Dim objValiable As Object
        Dim returnValue As DevExpress.XtraBars.BarSubItem = Nothing
        For Each objValiable In Me.RibbonControl.Items
            If (GetType(DevExpress.XtraBars.BarSubItem).Equals(objValiable.GetType)) AndAlso (InStr(CType(objValiable, DevExpress.XtraBars.BarSubItem).Caption.Trim.ToUpper, "MODULO DE " & cadsearch.Trim.ToUpper) > 0) Then
                returnValue = CType(objValiable, DevExpress.XtraBars.BarSubItem)
                Exit For
            End If
        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' Recursively disables every button link under the submenu, descending into nested submenus.
    ''' The submenus themselves stay enabled, and the caller disables the top one. A Nothing or
    ''' empty submenu is ignored, and the result is always True.
    ''' </summary>
    Public Function DeshabilitaSubOpciones(ByVal barsubmenu As DevExpress.XtraBars.BarSubItem) As Boolean
        If barsubmenu IsNot Nothing AndAlso barsubmenu.ItemLinks IsNot Nothing AndAlso barsubmenu.ItemLinks.Count > 0 Then
            Dim lstt_opciones As DevExpress.XtraBars.BarItemLinkCollection = barsubmenu.ItemLinks
            For Each item As Object In lstt_opciones
                If (GetType(DevExpress.XtraBars.BarSubItemLink).Equals(item.GetType)) Then
                    DeshabilitaSubOpciones(CType(item.Item, DevExpress.XtraBars.BarSubItem))
                ElseIf (GetType(DevExpress.XtraBars.BarButtonItemLink).Equals(item.GetType)) Then
                    item.Item.Enabled = False
                End If
            Next
        End If
        Return True
    End Function

#End Region

#Region "Initialice System Functions"

    ''' <summary>
    ''' Logs the action, shows the menu configuration dialog, rebuilds the menus and the ribbon, and
    ''' disables expired satellites again. The version check runs with True, so outdated products
    ''' are disabled without opening the products form.
    ''' </summary>
    Public Sub ExecuteMenuConfig()
        Try
            Dim BitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
            BitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Configuration, "Se ha ejecutado la configuración del menú.")
            Using xConfigForm As New LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESC100013()
                xConfigForm.ShowDialog()
            End Using
            Me.SetMenuConfiguration()
            Me.LoadRibbonConfiguration()
            Me.CheckSatelliteMenus()

            Me.VerifyProductsVersion(True)
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al invocar la configuración del menú.{0}Intente nuevamente.", ex.Message))

        End Try
    End Sub

    Public Sub LoadImageFromConfig()
        Try
            Me.GetCenterPanelImage()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error configurar el componente de imagen central.{0}Intente nuevamente.", ex.Message))
        End Try
    End Sub

#End Region

#Region "Project Swithing Functions"

    ''' <summary>
    ''' A failure to deserialise the project list is ignored, so the form still opens without an
    ''' assigned list. Only an OK result with a selected project leads to ChangeToProject.
    ''' </summary>
    Public Sub ExecuteProjectSwitchForm()
        Try
            Using SelectProjectForm As New LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESP110011()
                Dim projectBAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                With SelectProjectForm
                    Try
                        .Projects = projectBAL.DeserializeProjects()
                    Catch
                    End Try
                    If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                        If (.SelectedProject IsNot Nothing) Then
                            'Configuración para obtener el nuevo proyecto.
                            Me.ChangeToProject(.SelectedProject)
                        End If
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al intentar seleccionar un proyecto.{0}Intentelo nuevamente.", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Switches the whole application to another project. The target configuration is built, then
    ''' permission, database connectivity and user existence are checked in that order. Optionally
    ''' the target database is upgraded. Finally the global configuration is replaced and the form
    ''' is reinitialised. If the user does not exist in the target, a new login against the target
    ''' configuration takes the place of the swap.
    ''' </summary>
    Public Sub ChangeToProject(ByVal project As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)
        Try
            Call funciones.ChechSessionsLicences(LORVAVEX.EVRERA.GLOBAL.gUsuario, LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)

            Dim ConfigTo99 As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99
            Dim projectBAL = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
            ConfigTo99 = projectBAL.GetConnectionStringsObject(project)

            Dim ProjectPermitBAL As New LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer.CLS_ProjectPermit
            ' The permission is checked against the target project's Id. Leaving here keeps the
            ' current project untouched.
            If (ProjectPermitBAL.UserHasPermitionToProject(LORVAVEX.EVRERA.GLOBAL.gUsuario.Iniciales, project.Id) = False) Then
                MessageBox.Show("No tiene permisos para ingresar al proyecto.")
                Exit Sub
            End If

            ' When the target databases cannot be reached, the method ends without any message.
            If (projectBAL.VerifyConnectionToProjectDatabases(project) = True) Then
                ' The user must exist in the target password database with the same login and
                ' password for the direct switch.
                If (LORVAVEX.EVRERA.Classes.CLS_USUARIO.ExistUsuario_(LORVAVEX.EVRERA.GLOBAL.gUsuario.Login, LORVAVEX.EVRERA.GLOBAL.gUsuario.Password, ConfigTo99.PassConnectionString) = True) Then
                    Dim currentProduct As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo = (New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ProductInfo() With {
                                                                                        .ConnectionString = ConfigTo99.WelraviaConnectionString
                                                                                       }).GetEntityObject()
                    If currentProduct.WelraviaVersion < "4.0.0.0" Then
                        If (MessageBox.Show(String.Format("Usted está entrando a una base de datos no actualizada ({0}), desea hacer la actualización automática de la BD destino a la versión actual ({1})?", currentProduct.WelraviaVersion, "4.0.0.0", vbCrLf), "Actualización de Base de Datos", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                            With New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                                ' The progress form is shown with a maximum of 11 steps, and
                                ' DoEvents lets it paint before the synchronous
                                ' VerifyProjectDatabases call blocks the UI thread.
                                Using xProgressForm As New LORVAVEX.MINETRA.WinForms.xFrmProgress(.ProgressTable)
                                    xProgressForm.ProgressBarControl1.Properties.Maximum = 11
                                    xProgressForm.Show()
                                    Application.DoEvents()
                                    .VerifyProjectDatabases(project)
                                    xProgressForm.Close()
                                End Using
                            End With
                        End If
                    End If
                    Call funciones.ChechSessionsLicences(LORVAVEX.EVRERA.GLOBAL.gUsuario, LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
                    Dim bitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
                    bitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Accesos, "Inicio de sesión")
                    ' The global configuration is replaced before ReloadConfiguration and
                    ' InitData, so they load menus and settings from the new project. The schema
                    ' is then loaded, and the configuration is saved and read back. The connection
                    ' strings are copied with the same mapping used by
                    ' LoadLorvavexSysConfiguration.
                    LORVAVEX.EVRERA.GLOBAL.CONFIG = ConfigTo99
                    Me.ReloadConfiguration()
                    Me.InitData()
                    ConfigTo99.LoadXMLSchema()
                    LORVAVEX.EVRERA.GLOBAL.CONFIG.Save()
                    LORVAVEX.EVRERA.GLOBAL.CONFIG.Read()
                    LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_BOOK = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
                    LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS = LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString
                    LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_SIST = LORVAVEX.EVRERA.GLOBAL.CONFIG.WelraviaConnectionString
                    MessageBox.Show("Se ha realizado el cambio de proyecto exitosamente", "Mensaje de confirmación de cambio exitoso", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Else
                    ' The user is missing from the target project, so the login dialog runs
                    ' against the target configuration and project name. Only a successful login
                    ' reinitialises the form.
                    MessageBox.Show(String.Format("El usuario {0} no existe en el proyecto destino, el sistema se reiniciara para hacer el cambio de sesión.", LORVAVEX.EVRERA.GLOBAL.gUsuario.Login))
                    If (New LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes.CLS_User().Login(LORVAVEX.EVRERA.GLOBAL.gUsuario, Me, True, ConfigTo99, ConfigTo99.ProjectName) = True) Then
                        Me.RecognizeUser()
                        Me.InitData()
                        Me.VerifyProductsSerialkey()
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al seleccionar el proyecto.{0}Intentelo nuevamente.", ex.Message))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the working state of the form in a fixed order. The ribbon manager stops using Alt
    ''' and F10 to open menus, the menu business object and the center image are set up, duplicate
    ''' sessions are checked (this may end the program), the session is logged, and then the menus,
    ''' ribbon, shortcuts, client wizard and startup option follow. Errors are shown, and the result
    ''' is always False.
    ''' </summary>
    Public Function InitData() As Boolean
        Try
            Me.RibbonControl.Manager.UseAltKeyForMenu = False
            Me.RibbonControl.Manager.UseF10KeyForMenu = False
            Me.m_clsMenu = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_MENU
            Me.GetCenterPanelImage()
            Me.VerifyUserDuplicity()

            Dim bitacoraBAL As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
            bitacoraBAL.PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Access, "Sesión de menú iniciado.")
            ' SetMenuConfiguration creates the buttons that LoadRibbonConfiguration and
            ' GetShortcutConfiguration look up, so it must stay first of these three.
            Me.SetMenuConfiguration()
            Me.LoadRibbonConfiguration()
            Me.GetShortcutConfiguration()
            Me.ChekWizardConfigurationInfo()
            Me.LoadOptionType()
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al inicializar el componete de menú.{0}Intente nuevamente.", ex.Message))
        Finally
            Me.SetProgramMessage(String.Empty)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' When the stored client configuration has an empty ClientName, the setup wizard is shown as a
    ''' dialog. Exceptions, including a missing configuration, are rethrown to InitData. The return
    ''' value is always False.
    ''' </summary>
    Private Function ChekWizardConfigurationInfo() As Boolean
        Dim ReturnValue As Boolean
        Try
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            'Verifica si ya se tiene la configuración de la empresa, si no se tiene entonces se ejectuta el 
            'Wizard.
            Me.m_clientConfigurationBAL = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration
            Me.m_WelraviaConfigurationInfo = Me.m_clientConfigurationBAL.GetConfig()
            If (String.IsNullOrEmpty(Me.m_WelraviaConfigurationInfo.ClientName) = True) Then
                '  Launch Wizard To Migrate Client.
                Using xCons As New LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESC320010()
                    xCons.ShowDialog()
                End Using
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Me.SetProgramMessage(String.Empty)
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
        Return ReturnValue
    End Function

#Region "Initialice System Functions after upgrade or update DB"

    ''' <summary>
    ''' Re-reads the configuration file, recognises the user again and reruns InitData. It returns
    ''' True when none of these throw; InitData catches its own errors, so those do not turn the
    ''' result into False.
    ''' </summary>
    Public Function ReloadAllconfiguration() As Boolean
        Try
            Me.LoadLorvavexSysConfiguration()
            Me.RecognizeUser()
            Me.InitData()
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al recargar la nueva actualización del programa.{0}Intentelo más tarde.", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads the configuration again and copies its connection strings into the working fields:
    ''' SIST from the main connection, PASS from the password connection, BOOK from the system
    ''' connection. The result is always False.
    ''' </summary>
    Private Function LoadLorvavexSysConfiguration() As Boolean
        Try
            Me.SetProgramMessage("Actualizando variable global.")
            LORVAVEX.EVRERA.GLOBAL.CONFIG.Read()
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_SIST = LORVAVEX.EVRERA.GLOBAL.CONFIG.WelraviaConnectionString
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS = LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_BOOK = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al leer la configuración del sistema.{0}Intente nuevamente.", ex.Message))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs the three rebuild steps in dependency order: menus, then the ribbon that reuses their
    ''' buttons, then satellite disabling on the new items.
    ''' </summary>
    Public Sub SetConfiguracionMenu()
        Me.SetMenuConfiguration()
        Me.LoadRibbonConfiguration()
        Me.CheckSatelliteMenus()
    End Sub

#End Region

#Region "Shortcut Configuration Functions"

    ''' <summary>
    ''' Clears the user shortcut group and fills it again from the stored shortcuts of the current
    ''' login. Each row with a positive OPTION_ID becomes a ShortcutEntry held in the Tag of a new
    ''' nav bar item that is wired to ShortcutNavBarItem_LinkClicked. Errors are shown, and the
    ''' result is always False.
    ''' </summary>
    Private Function GetShortcutConfiguration() As Boolean
        Dim bRes As Boolean
        Try
            Me.SetProgramMessage("Obteniendo la configuración de accesos directos.")
            Me.UserShortcutNavBarGroup.ItemLinks.Clear()
            Dim shortcutTable As DataTable = ShortcutEntry.GetShortcut(LORVAVEX.EVRERA.GLOBAL.gUsuario.Login)
            If (shortcutTable IsNot Nothing) Then
                ' If the first row has a null OPTION_ID, the whole table is ignored. For example,
                ' a single row of nulls leaves the group empty.
                If (shortcutTable.Rows.Count > 0 AndAlso Not IsDBNull(shortcutTable.Rows(0).Item("OPTION_ID"))) Then
                    For Each rowItem As DataRow In shortcutTable.Rows
                        Dim rowOption As DataRow = rowItem
                        If Not IsDBNull(rowOption.Item("OPTION_ID")) AndAlso rowOption.Item("OPTION_ID") > 0 Then
                            Dim currentOption As New ShortcutEntry()
                            With currentOption
                                .SetIconoId(CInt(rowOption.Item("OPTION_ID")))
                                .SetCaption(rowOption.Item("CAPTION").ToString.Trim)
                                .SetHint(rowOption.Item("HINT").ToString.Trim)
                                .SetShortDescription(rowOption.Item("SHORT_DESC").ToString.Trim)
                                .SetLongDescription(rowOption.Item("LARGE_DESC").ToString.Trim)
                                .SetUserNumber(rowOption.Item("USER_NUMBER").ToString.Trim)
                                If (Not IsDBNull(rowOption.Item("MENU_ID"))) Then
                                    currentOption.SetMenuOptionID(CInt(rowOption.Item("MENU_ID")))
                                End If
                                If (Not IsDBNull(rowOption.Item("USER_ID"))) Then
                                    currentOption.SetUserid(CInt(rowOption.Item("USER_ID")))
                                End If
                                currentOption.SetExecuteFile(rowOption.Item("EXEC_FILE").ToString.Trim)
                            End With
                            Dim NewNaVBarItem As DevExpress.XtraNavBar.NavBarItem = New ExtendedNavBarItem()
                            With NewNaVBarItem
                                .Caption = rowOption.Item("CAPTION").ToString.Trim
                                .Hint = currentOption.GetHint
                                Dim optionImage As Image = Nothing
                                ' Shortcuts linked to a menu option reuse the large image of the
                                ' generated menu button, so the menus must already be built.
                                ' Without a matching button, for example when the user lacks
                                ' permission, the image stays Nothing.
                                If (currentOption.GetMenuOptionID > 0) Then
                                    Dim menuButton As DevExpress.XtraBars.BarButtonItem = Me.GetMenuButton(currentOption.GetMenuOptionID)
                                    If (menuButton IsNot Nothing) Then
                                        optionImage = Me.LargeImage.Images(menuButton.LargeImageIndex)
                                    End If
                                Else
                                    optionImage = currentOption.GetImage
                                End If
                                .LargeImage = optionImage
                                .SmallImage = optionImage
                                ' The context-menu actions check this Tag for a ShortcutEntry
                                ' before they delete or edit.
                                .Tag = currentOption
                            End With
                            Me.UserShortcutNavBarGroup.ItemLinks.Add(New DevExpress.XtraNavBar.NavBarItemLink(NewNaVBarItem))
                            AddHandler NewNaVBarItem.LinkClicked, AddressOf ShortcutNavBarItem_LinkClicked
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al leer la configuración del sistema.{0}Intente nuevamente.", ex.Message))
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Opens the editor near the mouse position, converted to this form's client coordinates.
    ''' Nothing creates a new shortcut; an entry edits that entry. A non-Nothing ReturnValue reloads
    ''' the group. The result is always False.
    ''' </summary>
    Private Function UserShortcutConfiguration(ByVal currentOption As ShortcutEntry) As Boolean
        Try
            Dim xstudernc As New ShortcutEditorForm()
            xstudernc.m_point = Me.PointToClient(MousePosition)
            xstudernc.SetCurrentOption(currentOption)
            xstudernc.ShowDialog()
            If (xstudernc.ReturnValue IsNot Nothing) Then
                Me.GetShortcutConfiguration()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al configurar los accesos directos del usuario.{0}Intente nuevamente.", ex.Message))
        End Try
        Return False
    End Function

#End Region

#Region "Verify Serial Numbers According CFG file"

    ''' <summary>
    ''' When the local license record exists and is disabled, a message is shown and the whole
    ''' ribbon is disabled. A missing record changes nothing.
    ''' </summary>
    Private Sub VerifyMinetraSerialKey()
        Try
            Dim LocalLicenseBAL As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LocalLicense
            Dim curLocalLicense = LocalLicenseBAL.GetEntityObject
            If (Not curLocalLicense Is Nothing) Then
                If (curLocalLicense.Enabled = False) Then
                    MessageBox.Show(("Pulse el boton CHK_NET para configurar su número de serie y activar este producto." + "Su periodo de prueba ha concluido."), "Información de produto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.RibbonControl.Enabled = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace), "Información de produto", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' For each satellite, the day count runs from its expiration date to today and is positive
    ''' after expiry. A serial key with a disabled license shows a message, disables the satellite
    ''' and skips the remaining tests. From 0 to 10 days an "expired" alert appears; from -10 to -1
    ''' a "will expire" alert appears; above 10 the satellite is disabled and flagged; below -10
    ''' nothing happens.
    ''' </summary>
    Private Sub VerifyProductsSerialkey()
        Try
            'Realiza verificación de los producos instalados:
            Dim dtExpirationDays As Integer
            Dim curSatelliteInfoList As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL With {.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString}
            Dim satelliteInfoList As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = curSatelliteInfoList.GetSatellites()
            Dim satelliesExpired As Boolean = False
            For Each satellite As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In satelliteInfoList
                MainAlertControl.Buttons.Clear()
                ' Example: a satellite that expired 12 days ago gives 12 and is disabled. One
                ' expiring in 3 days gives -3, and the alert reports 3 days through Math.Abs.
                dtExpirationDays = CInt(DateDiff(DateInterval.Day, satellite.ExpirationDate, DateAndTime.Now))
                AddHandler MainAlertControl.AlertClick, AddressOf AlertButton_Click
                ' This test comes before the date tests, and Continue For skips them, so a
                ' disabled license never also produces an expiration alert.
                If Not String.IsNullOrWhiteSpace(satellite.SerialKey) AndAlso satellite.LicenseEnabled = False Then
                    MessageBox.Show(String.Format("Pulse el boton CHK_NET para configurar su número de serie y activar el producto: {0}su periodo de prueba ha concluido.", satellite.ProgramCode.ToUpper), "Información de produto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DisableSatellite(satellite.ProgramCode)
                    Continue For
                End If
                If dtExpirationDays >= 0 AndAlso dtExpirationDays <= 10 Then
                    Dim avertAlert As DevExpress.XtraBars.Alerter.AlertInfo = New DevExpress.XtraBars.Alerter.AlertInfo("Período de evaluación", String.Format("Su periodo de evaluación de {0} expiró hace {1} días, precione este mensaje para activar el producto.", satellite.ProgramCode.ToUpper, dtExpirationDays))
                    ' Every alert raised here is tagged with eType.Error, which is the value
                    ' AlertButton_Click checks before it opens the product manager.
                    avertAlert.Tag = LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Error
                    MainAlertControl.Show(Me, avertAlert)
                End If
                If dtExpirationDays >= -10 AndAlso dtExpirationDays < 0 Then
                    Dim avertAlert As DevExpress.XtraBars.Alerter.AlertInfo = New DevExpress.XtraBars.Alerter.AlertInfo("Período de evaluación", String.Format("Su periodo de evaluación de {0} expirará en {1} días, precione este mensaje para realizar la adquisición.", satellite.ProgramCode.ToUpper, Math.Abs(dtExpirationDays), IIf(dtExpirationDays > -10, "proximamente", "hace 10 días")))
                    avertAlert.Tag = LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Error
                    MainAlertControl.Show(Me, avertAlert)
                End If

                If dtExpirationDays > 10 Then
                    MessageBox.Show(String.Format("Pulse el botón CHK_NET para configurar su tarjeta de acceso de cliente y poder usar el producto de la tienda virtual: {0}", satellite.ProgramCode.ToUpper), "Información de produto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DisableSatellite(satellite.ProgramCode)
                    satelliesExpired = True
                End If
            Next
            ' The flag becomes True when any satellite was more than ten days past expiration;
            ' LaunchCHK_NET opens only when this flag or IsProducstSerialValid is True.
            IsMinetraSerialValid = satelliesExpired
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error: {0}{1}{2}", ex.Message, vbCrLf, ex.StackTrace), "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Only alerts tagged with eType.Error open the product manager. The Tag is cleared after the
    ''' launch, so any further AlertClick handler invocation for the same alert falls through the
    ''' check. The alert window is then closed.
    ''' </summary>
    Private Sub AlertButton_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Alerter.AlertClickEventArgs)
        If e.Info.Tag = LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Error Then
            Dim curCHKNET As New LORVAVEX.MINETRA.WinForms.Chk_Net.CLS_ChkNet()
            LaunchCHK_NET()
            e.Info.Tag = Nothing
            e.AlertForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Disables every generated menu item whose menu record's ProgramCode, after
    ''' RemoveSpecialCharacters and ignoring case, equals the given code. A submenu head is disabled
    ''' as a whole, and a button on its own. If the dictionary scan throws, the fallback disables
    ''' the submenu found by caption search together with all its buttons. A blank code does
    ''' nothing, and the result is always True.
    ''' </summary>
    Private Function DisableSatellite(ByVal sSatellite As String) As Boolean
        Try
            If (Not String.IsNullOrWhiteSpace(sSatellite)) Then
                Dim formattedSatellite As String = LORVAVEX.EVRERA.Funciones.RemoveSpecialCharacters(sSatellite.Trim())
                For Each item As KeyValuePair(Of Object, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_MenuInfo) In Me.m_dctSatelliteHeadMenusActive
                    If (item.Value Is Nothing) Then Continue For
                    If (Not String.IsNullOrWhiteSpace(
                        item.Value.ProgramCode) AndAlso LORVAVEX.EVRERA.Funciones.RemoveSpecialCharacters(item.Value.ProgramCode.Trim()).Equals(formattedSatellite, StringComparison.OrdinalIgnoreCase)) Then
                        Dim proddToDisable = TryCast(item.Key, DevExpress.XtraBars.BarSubItem)
                        If (proddToDisable IsNot Nothing) Then
                            proddToDisable.Enabled = False
                        Else
                            Dim bButtonDisable = TryCast(item.Key, DevExpress.XtraBars.BarButtonItem)
                            If (bButtonDisable IsNot Nothing) Then bButtonDisable.Enabled = False
                        End If
                    End If
                Next
            End If
            Return True
        Catch
            ' Fallback search by caption text through GetMenuSubItem, used only when the
            ' dictionary scan failed.
            Dim satelliteSubMenu As DevExpress.XtraBars.BarSubItem = GetMenuSubItem(sSatellite)
            If (satelliteSubMenu IsNot Nothing) Then
                DeshabilitaSubOpciones(satelliteSubMenu)
                satelliteSubMenu.Enabled = False
            End If
            Return True
        End Try
    End Function

    Private Function DisableSatelliteMenu(ByVal menuItem As Object) As Boolean

    End Function
#End Region

#Region "Training Project"

    ''' <summary>
    ''' Starts the license service proxy and hands it to the training form. After the dialog closes,
    ''' the configuration is reloaded and the form reinitialised, whatever the user did in the
    ''' dialog.
    ''' </summary>
    Public Sub ExecuteTrainingForm()
        Using trainingProjectForm As New TrainingForm
            Dim licenseServiceProxy As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
            licenseServiceProxy.LicenseServiceActive()
            trainingProjectForm.ProjectDBServer = licenseServiceProxy
            trainingProjectForm.ShowDialog()
            Me.ReloadConfiguration()
            Me.InitData()
        End Using
    End Sub

    ''' <summary>
    ''' Does anything only when the password database can be reached and the client configuration is
    ''' marked as training. The user may delete the training project with the current ProjectCode.
    ''' The application then returns to the last production project, or opens the project selection
    ''' when there is none.
    ''' </summary>
    Sub ExitFromTrainingProject()
        If LORVAVEX.EVRERA.DataAccess.SqlHelper.VerifyDatabaseConnection(LORVAVEX.EVRERA.GLOBAL.CONFIG.PassConnectionString) Then
            Dim config99 As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration().GetConfig()
            If config99 IsNot Nothing AndAlso config99.IsTraining Then
                Dim trainingLicenseServer = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                trainingLicenseServer.LicenseServiceActive()
                If (MessageBox.Show("¿Desea borrar su proyecto de entrenamiento?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    trainingLicenseServer.DeleteProject(CInt(LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode))
                End If
                Dim lastProductionProjectId As Integer = 0
                If config99 IsNot Nothing Then lastProductionProjectId = config99.LastProductionProjectId
                ' A LastProductionProjectId of 0 or less, or an id the license server does not
                ' return, opens the selection form instead of a direct switch.
                If lastProductionProjectId <= 0 Then
                    Me.ExecuteProjectSwitchForm()
                Else
                    Dim lastOpenedProject = trainingLicenseServer.GetProject(lastProductionProjectId)
                    If (lastOpenedProject IsNot Nothing) Then
                        Me.ChangeToProject(lastOpenedProject)
                    Else
                        Me.ExecuteProjectSwitchForm()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' After the products form closes, the menus are rebuilt, the center image is reloaded and the
    ''' versions are checked again with True, so no products form is reopened.
    ''' </summary>
    Private Sub XtraMinetraToolBar1_ProductsFormClosed() Handles XtraMinetraToolBar1.ProductsFormClosed
        Me.SetConfiguracionMenu()
        Me.LoadImageFromConfig()
        'Si es false va a volver a buscar productos nuevo.
        Me.VerifyProductsVersion(True)
    End Sub

    ''' <summary>
    ''' Disables again every satellite more than ten days past its expiration date. This is needed
    ''' after each menu rebuild, because rebuilt items are new and enabled. Errors are shown with
    ''' the main caption.
    ''' </summary>
    Private Sub CheckSatelliteMenus()
        Try
            Dim curSatelliteInfoList As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL With {.ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString}
            Dim satellites As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = curSatelliteInfoList.GetSatellites()
            For Each satellite As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In satellites
                If CInt(DateDiff(DateInterval.Day, satellite.ExpirationDate, DateAndTime.Now)) > 10 Then
                    Me.DisableSatellite(satellite.ProgramCode)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió el siguiente error: {0}", ex.Message), LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A page stays visible only if at least one of its groups has links, and groups without links
    ''' are hidden. Example: a page with groups holding 0 and 3 links hides the first group and
    ''' keeps the page visible.
    ''' </summary>
    Private Sub OcultarPaginasGruposVacios()
        For Each isuperior As DevExpress.XtraBars.Ribbon.RibbonPage In Me.RibbonControl.Pages
            Dim boVisible As Boolean = False
            For Each grupo As DevExpress.XtraBars.Ribbon.RibbonPageGroup In isuperior.Groups
                If grupo.ItemLinks.Count > 0 Then
                    boVisible = True
                Else
                    grupo.Visible = False
                End If
            Next
            isuperior.Visible = boVisible
        Next
    End Sub

#Region "Lanzamiento de Productos"

    ''' <summary>
    ''' Opens the satellite management form only when a serial or version problem was found earlier.
    ''' Users whose Nivel is 1 pass permission 1, everyone else 0. Any error is swallowed.
    ''' </summary>
    Private Sub LaunchCHK_NET()
        Try
            If (Me.IsMinetraSerialValid Or Me.IsProducstSerialValid) Then
                Dim productManagerBAL As New LORVAVEX.MINETRA.WinForms.Chk_Net.CLS_ChkNet
                If (LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1) Then
                    productManagerBAL.ExecuteSatelliteManagmentFormWithPermissions(1)
                Else
                    productManagerBAL.ExecuteSatelliteManagmentFormWithPermissions(0)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the outdated products; only users whose Nivel is 1 are marked as able to act. If the
    ''' form reports changes, the product manager is offered, the menus are rebuilt and the versions
    ''' are rechecked with True, which keeps the form from reopening. Without changes, every main
    ''' product (TipoInstalacion 1) is disabled along with its listed sub-products. Errors are
    ''' swallowed.
    ''' </summary>
    Private Sub LaunchWindowsProducts(ByVal satellites As List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo))
        Try
            Dim verProductForm As New ProductInfoForm()
            verProductForm.SetSatellites(satellites)
            verProductForm.SetIsValid(LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1)
            verProductForm.ShowDialog()
            If verProductForm.HasChanges() Then
                Me.LaunchCHK_NET()
                Me.SetConfiguracionMenu()
                Me.LoadImageFromConfig()
                Me.VerifyProductsVersion(True)
                Exit Sub
            Else
                For Each satellite As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo In satellites
                    If (satellite.TipoInstalacion = 1) Then 'Producto Principal:
                        Me.DisableSatellite(satellite.Name)
                        If (satellite.ProductosPorBloquear <> String.Empty) Then
                            'Bloquear el o los sub-productos:
                            Dim subproductos() As String = satellite.ProductosPorBloquear.Split("|"c) : Dim i As Integer
                            Dim D, producto As String
                            Dim subproductextra() As String = {"Resultados", "Criterios de Evaluación"}
                            For i = 0 To subproductos.Length - 1
                                producto = subproductos(i)
                                If (producto <> String.Empty) Then
                                    Me.DisableSatellite(producto)
                                    ' The name is compared after RemoveSpecialCharacters; only
                                    ' this sub-product adds the two extra disable calls.
                                    If (LORVAVEX.EVRERA.Funciones.RemoveSpecialCharacters(producto.Trim) = "Control de Calidad") Then
                                        For Each D In subproductextra
                                            Me.DisableSatellite(D)
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Asks the product web service over SOAP for the product list of this license and project. It
    ''' maps each row of the "ProductosProxyValueObj" table to a product record. A service error, a
    ''' missing table, no rows or any exception returns Nothing, and the caller then falls back to
    ''' the local database.
    ''' </summary>
    Private Function GetNewProductsVersions() As List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo)
        Try
            Dim soap As New LORVAVEX.EVRERA.BusinessLayer.CLS_WebService.SOAP("http://localhost:8080/rest/WsLorvavexServiceSOAP")
            Dim Params As New LORVAVEX.EVRERA.BusinessLayer.CLS_WebService.SOAP.WsRequestInfo()
            With Params
                ' Configuración para el metodo:
                .SoapAction = "ObtieneProductos"
                .MethodName = "pr:ObtieneProductos"
                .Params = New Dictionary(Of String, String)
                .Params.Add("LicenceKey", LORVAVEX.EVRERA.GLOBAL.CONFIG.LicenseSerial)
                .Params.Add("ProjectCode", LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode)
                ' Configuración Para el Header:
                .HeaderName = "secheader"
                .HeaderParams = New Dictionary(Of String, String)
                ' The header credentials are embedded encrypted values. Each is decrypted with
                ' AES256_Decrypt and encrypted again with Encrypt before it is sent.
                .HeaderParams.Add("username", LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.Encrypt(LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("<ENCRYPTED_SERVICE_USER>")))
                .HeaderParams.Add("password", LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.Encrypt(LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("<ENCRYPTED_SERVICE_PASSWORD>")))
            End With
            Dim response As LORVAVEX.EVRERA.BusinessLayer.CLS_WebService.SOAP.WsResponseInfo = soap.Invoke(Params)
            Dim statusCode As Integer = response.StatusCode
            ' A service error is turned into an exception, which the Catch below turns into
            ' Nothing.
            If response.ResponseExceptionInfo IsNot Nothing Then
                Throw New Exception(String.Format("Ocurrió un error al retornar la lista de productos, código de error ({0}); Mensaje: {1}", response.ResponseExceptionInfo.Status, response.ResponseExceptionInfo.Message))
            End If
            Dim ds As New DataSet()
            ' ReadXml turns each repeated element of the response into a DataSet table, which is
            ' why the products are read from a table named after their element.
            ds.ReadXml(New IO.StringReader(response.ResponseString))
            If ds IsNot Nothing Then
                If ds.Tables.Contains("ProductosProxyValueObj") AndAlso ds.Tables("ProductosProxyValueObj").Rows.Count > 0 Then
                    Dim satellites As New List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo)
                    For Each item As DataRow In ds.Tables("ProductosProxyValueObj").Rows
                        Dim newSatellite As New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo
                        With newSatellite
                            Dim row As DataRow = item
                            .Name = CStr(row("DescripcionCorta"))
                            .ExeFile = CStr(row("Archivo"))
                            .Version = CStr(row("Version"))
                            .Icon = CStr(row("Icono"))
                            .URL = CStr(row("CarpetaURL"))
                            ' Optional columns get defaults: TipoInstalacion 1, and empty
                            ' ProductosPorBloquear and URLBoletin. A DBNull in any column read
                            ' with CStr throws, and the method returns Nothing.
                            .TipoInstalacion = CInt(If(ds.Tables("ProductosProxyValueObj").Columns("TipoInstalacion") IsNot Nothing, row("TipoInstalacion"), 1))
                            .ProductosPorBloquear = CStr(If(ds.Tables("ProductosProxyValueObj").Columns("ProductosPorBloquear") IsNot Nothing, row("ProductosPorBloquear"), String.Empty))
                            .URLBoletin = CStr(If(ds.Tables("ProductosProxyValueObj").Columns("URLBoletin") IsNot Nothing, row("URLBoletin"), String.Empty))
                        End With
                        satellites.Add(newSatellite)
                    Next
                    Return satellites
                Else
                    Return Nothing
                End If
            End If
        Catch
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Compares installed versions with the product catalog and raises an alert for each available
    ''' update. With restartProgram False and at least one update, the products form opens.
    ''' Otherwise outdated main products and their listed sub-products are disabled. Any exception,
    ''' such as a malformed version string, ends the check silently.
    ''' </summary>
    Private Sub VerifyProductsVersion(Optional ByVal restartProgram As Boolean = False)
        Try
            Me.MainAlertControl.Buttons.Clear()
            Dim currentSatellites As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL().GetSatellites()
            With New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProductoSatelliteBAL()
                .ConnectionString = LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
                Dim internetConnectionAvailible As Boolean = IsConectedToInternet()
                Dim currentLocalDBSatellites As List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo) = Nothing
                ' The online catalog is preferred. When there is no connection, or the service
                ' returns Nothing, the products stored in the local system database are used.
                If internetConnectionAvailible Then
                    currentLocalDBSatellites = Me.GetNewProductsVersions()
                End If
                If currentLocalDBSatellites Is Nothing Then
                    currentLocalDBSatellites = .GetProductos()
                End If
                Dim newerActualizations As New List(Of LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo)
                If currentSatellites IsNot Nothing AndAlso currentSatellites.Count > 0 AndAlso currentLocalDBSatellites IsNot Nothing AndAlso currentLocalDBSatellites.Count > 0 Then
                    For Each item As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo In currentSatellites

                        ' Installed satellites are matched to catalog entries by catalog Name
                        ' equal to the satellite's ProgramCode; unmatched ones are skipped.
                        Dim satellite As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo = currentLocalDBSatellites.Find(Function(p) p.Name = item.ProgramCode)
                        If satellite Is Nothing Then Continue For

                        Dim currentProductExeFile As String = String.Empty

                        If satellite.ExeFile IsNot Nothing AndAlso satellite.ExeFile <> String.Empty Then
                            ' The executable path keeps everything up to and including ".exe". For
                            ' example, "PRG.exe -a" gives "PRG.exe".
                            currentProductExeFile = satellite.ExeFile.Substring(0, satellite.ExeFile.IndexOf(".exe") + 4)
                        End If
                        Dim productVersionLocalDB As String = satellite.Version
                        ' An empty version from GetAssemblyVersion, for example for a file that is
                        ' not found, skips the product through the blank checks below.
                        Dim currentAssemblyVersion As String = MyBase.GetAssemblyVersion(currentProductExeFile)
                        If Not (String.IsNullOrWhiteSpace(currentAssemblyVersion)) And Not (String.IsNullOrWhiteSpace(item.Version)) And Not (String.IsNullOrWhiteSpace(productVersionLocalDB)) Then
                            Dim currentAssembly As New Version(currentAssemblyVersion)
                            Dim newestAssembly As New Version(item.Version)
                            Dim currentAssemblyVersionLocalDB As New Version(productVersionLocalDB)

                            If (currentAssembly < newestAssembly) Or (currentAssembly < currentAssemblyVersionLocalDB) Then
                                Dim messageText As String = [String].Empty
                                IsProducstSerialValid = True
                                newerActualizations.Add(currentLocalDBSatellites.Find(Function(p) p.Name = item.ProgramCode))
                                messageText = String.Format("{0}: Se encuentra disponible una actualización {1} de tu versión actual de {2}, favor de ir a la tienda virtual y/o crear una solicitud en http://soporte.example/hc/es/ para tramitar su actualizacion.", item.ProgramCode, currentAssemblyVersionLocalDB, newestAssembly)
                                If Not String.IsNullOrWhiteSpace(messageText) Then
                                    Dim alert As New DevExpress.XtraBars.Alerter.AlertInfo("Mensaje de Actualización", messageText)
                                    alert.Tag = LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Error
                                    MainAlertControl.AutoHeight = True
                                    MainAlertControl.Show(Me, alert)
                                End If
                            End If
                        End If
                    Next
                    '' Proceso para la actualizacion del producto principal
                    For Each item In currentLocalDBSatellites
                        ' The main product is found by a fixed catalog name and compared, through
                        ' a fixed executable name, against the catalog version only.
                        If item.Name = "Minetra Lorvavex Studer" Then
                            Dim currentAssemblyVersion As String = MyBase.GetAssemblyVersion("ESP000010.exe")
                            Dim productVersionLocalDB As String = item.Version

                            If Not (String.IsNullOrWhiteSpace(currentAssemblyVersion)) And Not (String.IsNullOrWhiteSpace(item.Version)) And Not (String.IsNullOrWhiteSpace(productVersionLocalDB)) Then
                                Dim currentAssembly As New Version(currentAssemblyVersion)
                                Dim newestAssembly As New Version(item.Version)
                                If (currentAssembly < newestAssembly) Then
                                    Dim messageText As String = [String].Empty
                                    IsProducstSerialValid = True
                                    newerActualizations.Add(item)
                                    messageText = String.Format("{0}: Se encuentra disponible una actualización {1} de tu versión actual de {2}, favor de ir a la tienda virtual y/o crear una solicitud en http://soporte.example/hc/es/ para tramitar su actualizacion.", item.Name, newestAssembly, currentAssembly)
                                    If Not String.IsNullOrWhiteSpace(messageText) Then
                                        Dim alert As New DevExpress.XtraBars.Alerter.AlertInfo("Mensaje de Actualización", messageText)
                                        alert.Tag = LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Error
                                        MainAlertControl.AutoHeight = True
                                        MainAlertControl.Show(Me, alert)
                                    End If
                                End If
                            End If

                        End If
                    Next
                    ' With True, or when no update was found, the else branch runs; with no
                    ' updates its loop does nothing.
                    If (newerActualizations.Count > 0) AndAlso (restartProgram = False) Then
                        Me.LaunchWindowsProducts(newerActualizations)
                    Else
                        For Each satellite As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo In newerActualizations
                            If (satellite.TipoInstalacion = 1) Then 'Producto Principal:
                                Me.DisableSatellite(satellite.Name)
                                If (satellite.ProductosPorBloquear <> String.Empty) Then
                                    'Bloquear el o los sub-productos:
                                    Dim subproductos() As String = satellite.ProductosPorBloquear.Split("|"c) : Dim i As Integer
                                    Dim D, producto As String
                                    Dim subproductextra() As String = {"Resultados", "Criterios de Evaluación"}
                                    For i = 0 To subproductos.Length - 1
                                        producto = subproductos(i)
                                        If (producto <> String.Empty) Then
                                            Me.DisableSatellite(producto)
                                            If (LORVAVEX.EVRERA.Funciones.RemoveSpecialCharacters(producto.Trim) = "Control de Calidad") Then
                                                For Each D In subproductextra
                                                    Me.DisableSatellite(D)
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End With
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the background thread. Every five minutes it tests whether twenty minutes have
    ''' passed since m_LastVerify, and if so runs the version check on the UI thread and resets the
    ''' time. Any exception, including the abort from FormClosing, ends the loop silently.
    ''' </summary>
    Private Sub LoadVerifyProductsVersion()
        Try
            While True
                Dim elapsedTime As TimeSpan = DateTime.Now - m_LastVerify
                If elapsedTime.TotalMinutes >= 20 Then
                    ' Invoke runs the check on the UI thread and waits for it, because
                    ' VerifyProductsVersion touches controls and may open dialogs.
                    Me.Invoke(New MethodInvoker(Sub() Me.VerifyProductsVersion(False)))
                    m_LastVerify = DateTime.Now
                End If
                ' 5 × 60 × 1000 = 300000 milliseconds, that is five minutes between tests.
                Dim reverifyEachSecond As Integer = 5 * 60 * 1000
                System.Threading.Thread.Sleep(reverifyEachSecond)
            End While
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Resolves a fixed public host name through DNS. Success returns True, and any exception
    ''' returns False. No connection to the host is opened. The result is set through the function
    ''' name.
    ''' </summary>
    Public Shared Function IsConectedToInternet() As Boolean
        Try
            Net.Dns.GetHostEntry("www.google.com")
            IsConectedToInternet = True
        Catch objException As Exception
            IsConectedToInternet = False
        End Try

    End Function

    ''' <summary>
    ''' Attached on Load only for users whose Nivel is not 1. It presses the pin button, so their
    ''' alert windows stay on screen.
    ''' </summary>
    Private Sub AlertControl_FormLoad(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Alerter.AlertFormLoadEventArgs)
        e.Buttons.PinButton.SetDown(True)
    End Sub

End Class

' Runs a setup wizard that connects the application to a SQL Server database, creates that
' database, stores the license, migrates administrative projects and creates a root user. The
' first page validates the connection fields and starts a worker thread for the service calls. The
' worker reports its progress as Start, Error or Cancelled, Finish and Finally steps through a
' CLS_BackgroundCallBack event, and a UI handler for each worker shows the loading splash, toggles
' Next and advances the wizard. The bEnableEvents flag blocks re-entrant handlers while work runs,
' and closing the form is allowed only on page index 0 after confirmation or on page index 5.
Namespace Forms
Public Partial Class xCNC300010
    Inherits eBookGeneralRibbonForm

    ''' <summary>
    ''' Receives the ID returned by SaveRootUser; a value above zero is what lets the super user
    ''' step finish.
    ''' </summary>
    Private ReadOnly adminUser As New PROCNASA.Classes.CLS_USUARIO
    ''' <summary>
    ''' Used by the connection worker to create the database from projectInfo once the connection
    ''' has been saved.
    ''' </summary>
    Private ReadOnly chkProject As New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
    ''' <summary>
    ''' Built from the trimmed connection fields each time the first page validates; the worker
    ''' reads it, so it must be set before the thread starts.
    ''' </summary>
    Private projectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
    ''' <summary>
    ''' Web service proxy shared by both workers for saving the connection, the license and the root
    ''' user.
    ''' </summary>
    Private ReadOnly service As New CoreFoundation.DbMinetraWS.Service
    ''' <summary>
    ''' Reused on every run: its five license fields are overwritten from LicenseInfo just before
    ''' SaveLicence.
    ''' </summary>
    Private ReadOnly minetraLicense As New CoreFoundation.DbMinetraWS.CLS_LicenseInfo
    ''' <summary>
    ''' Holds the same four trimmed values as projectInfo, in the shape SaveDbMinetraConnection
    ''' expects.
    ''' </summary>
    Private sqlConnectionInfo As CoreFoundation.DbMinetraWS.CLS_SQLConnectionInfo
    ''' <summary>
    ''' Holds the result of SaveDbMinetraConnection. Values above zero mean the connection was
    ''' saved.
    ''' </summary>
    Private transaction As Integer = 0
    ''' <summary>
    ''' backgroundCallBack carries the connection worker's steps to
    ''' BackgroundCallBackCopyProjectsBasesMethod, and backgroundCallBackUpdateProducts carries the
    ''' super user worker's steps to BackgroundUpdateProducts; both are created and wired in
    ''' Me_Load.
    ''' </summary>
    Private backgroundCallBack, backgroundCallBackMigrateProjects, backgroundCallBackUpdateProducts As PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private loadingSplash As PROCNASA.Controls.CTRL_LoadingSplash
    Private licenseInfoValue As CoreFoundation.CHK_NET.EntityObjects.CLS_LicenseInfo
    Private openAdminProjectsValue As Boolean

    ''' <summary>
    ''' Obtiene o establece un valor que define si debe abrir el proyecto base DORVOVIK.
    ''' </summary>
    Public Property OpenAdminProjects() As Boolean
        Get
            ' Set from chkOpenProjects when Finish is clicked, so a caller reads it after the
            ' dialog ends.
            Return openAdminProjectsValue
        End Get
        Set(ByVal value As Boolean)
            openAdminProjectsValue = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for LicenseServiceProxy, handed to the migration control in Me_Load.
    ''' </summary>
    Private licenseServiceProxyValue As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

    ''' <summary>
    ''' Obtiene o establece el dato que mantiene los datos de la licencia.
    ''' </summary>
    Public Property LicenseInfo() As CoreFoundation.CHK_NET.EntityObjects.CLS_LicenseInfo
        Get
            ' Must be set before the form loads: Me_Load passes it to the migration control, and
            ' both workers read SerialKey, Id and other fields from it, so Nothing here ends a
            ' worker in its Error step with a null reference message.
            Return licenseInfoValue
        End Get
        Set(ByVal value As CoreFoundation.CHK_NET.EntityObjects.CLS_LicenseInfo)
            licenseInfoValue = value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene o establece el servidor de servicios de licencia.
    ''' </summary>
    Public Property LicenseServiceProxy() As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
        Get
            Return licenseServiceProxyValue
        End Get
        Set(ByVal value As CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy)
            licenseServiceProxyValue = value
        End Set
    End Property

    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' bEnableEvents is cleared while a handler runs and restored in Finally, so nested events
        ' raised during the work are ignored.
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False

        Try
            FormNameBarStaticItem.Caption = Me.Name

            ''''''''''''''''''''''''''''''''''' Asistente de migraciones '''''''''''''''''''''''''''''''''''

            backgroundCallBack = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack
            ' Subscribed once at load; RunMethod in the page validating handlers reuses this same
            ' callback on every attempt.
            AddHandler backgroundCallBack.GralCallBack, New System.EventHandler(Of PROCNASA.BackgroundTask.CLS_BackgroundResponse)(AddressOf BackgroundCallBackCopyProjectsBasesMethod)

            backgroundCallBackUpdateProducts = New PROCNASA.BackgroundTask.CLS_BackgroundCallBack()
            AddHandler backgroundCallBackUpdateProducts.GralCallBack, New System.EventHandler(Of PROCNASA.BackgroundTask.CLS_BackgroundResponse)(AddressOf BackgroundUpdateProducts)

            ''''''''''''''''''''''''''''''''''' Asistente de migraciones '''''''''''''''''''''''''''''''''''

            'Fills project info control with data from license.
            Me.migrateProjectsXtraUserControl.LicenseInfo = Me.LicenseInfo
            ' The migration control needs the license and proxy before wizardPage1 calls its
            ' LoadProjects.
            Me.migrateProjectsXtraUserControl.LicenseServiceProxy = Me.LicenseServiceProxy

            ' The splash is attached to this form as a centered panel and is shown and hidden by
            ' the step handlers, not by the workers.
            loadingSplash = New PROCNASA.Controls.CTRL_LoadingSplash(Me, PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Panel, DevExpress.Utils.HorzAlignment.Center)

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.strWinFormsSetUpAssistantFormActualizarControlDatosProyectosMensajeError, ex.Message), My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
        End Try
    End Sub

    Private Sub initializeWizardPage_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles initializeWizardPage.PageValidating
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        ' Validation stays False even on success: the wizard moves on only when the worker raises
        ' Finish and its handler calls SetNextPage.
        e.Valid = False

        Try
            projectInfo = New CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            With projectInfo
                .MinetraServer = Me.txtServer.Text.Trim
                .MinetraUser = Me.txtUser.Text.Trim
                .MinetraPassword = Me.txtPassword.Text.Trim
                .MinetraDatabase = Me.txtName.Text.Trim
            End With

            ' Throws on the first empty field, so the Catch below shows the reason and no worker
            ' is started; its return value is not used.
            ValidateMinetraDataControl()

            sqlConnectionInfo = New CoreFoundation.DbMinetraWS.CLS_SQLConnectionInfo
            With sqlConnectionInfo
                .Server = Me.txtServer.Text.Trim
                .UserName = Me.txtUser.Text.Trim
                .Password = Me.txtPassword.Text.Trim
                .Database = Me.txtName.Text.Trim
            End With

            ' The callback is passed in, so the worker raises its steps on the same object whose
            ' GralCallBack handler drives the UI.
            backgroundCallBack.RunMethod(New System.Threading.Thread(Sub() BackgroundCallBackCopyProjectsBasesConfirmDoWork(backgroundCallBack)))

        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(String.Format(My.Resources.strWinFormsSetUpAssistantFormValidarConexionMensajeError, ex.Message), My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
            ' Clears the status bar text; the Start step sets its own text again when the worker
            ' reports in.
            Me.SetProgramMessage(String.Empty)
        End Try
    End Sub

    Private Sub wizardPage2_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles wizardPage2.PageValidating
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False

        Try
            ' When ControlConfigurationIsValid returns False nothing else happens and the page
            ' stays, relying on the control for feedback.
            e.Valid = False
            If Me.XtraCreateSuperUserUserControl.ControlConfigurationIsValid() Then
                backgroundCallBackUpdateProducts.RunMethod(New System.Threading.Thread(Sub() BackgroundCallBackConfirmDoWork(backgroundCallBackUpdateProducts)))
            End If

        Catch ex As Exception
            e.Valid = False
            MessageBox.Show(String.Format(My.Resources.strWinFormsSetUpAssistantFormCrearSuperUsuarioMensajeError, ex.Message), My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
        End Try
    End Sub

    Private Sub wizardControl_FinishClick(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles wizardControl.FinishClick
        If Not bEnableEvents Then Exit Sub
        'Disable event changes in this form to prevent double events executions
        bEnableEvents = False
        Try
            ' The wizard's own finish handling is cancelled; the OK DialogResult ends the form
            ' instead, which still passes through Me_FormClosing.
            e.Cancel = True

            OpenAdminProjects = Me.chkOpenProjects.Checked
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.strWinFormsSetUpAssistantFormEventoControlFinalizarMensajeError, ex.Message), My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
        End Try
    End Sub

    Private Sub wizardControl_CancelClick(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles wizardControl.CancelClick
        ' Ignored while another guarded handler or a running worker has cleared bEnableEvents.
        If Not bEnableEvents Then Exit Sub

        bEnableEvents = False

        Try
            If MessageBox.Show(My.Resources.strWinFormsSetUpAssistantFormMensajeFinalizarProceso + Environment.NewLine + My.Resources.strWinFormsSetUpAssistantFormMensajeConfirmarProceso,
                               My.Resources.strTituloVentanaMensajeErrorControlesWindows,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
            Else
                e.Cancel = True
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.strWinFormsSetUpAssistantFormEventoControlCancelarMensajeError, ex.Message), My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            bEnableEvents = True
        End Try
    End Sub


    ''' <summary>
    ''' Checks server, database name, password and user in that order; whitespace-only text counts
    ''' as empty because of Trim, so a server of "  " trims to "", gets focus and throws the
    ''' server-required message.
    ''' </summary>
    Private Function ValidateMinetraDataControl() As Boolean

        If String.IsNullOrEmpty(Me.txtServer.Text.Trim) = True Then Me.txtServer.Focus() : Throw New Exception(My.Resources.strWinFormsSetUpAssistantFormMensajeServidorObligatorio)
        If String.IsNullOrEmpty(Me.txtName.Text.Trim) = True Then Me.txtName.Focus() : Throw New Exception(My.Resources.strWinFormsSetUpAssistantFormMensajeNombreBaseDatosObligatorio)
        If String.IsNullOrEmpty(Me.txtPassword.Text.Trim) = True Then Me.txtPassword.Focus() : Throw New Exception(My.Resources.strWinFormsSetUpAssistantFormMensajePasswordObligatorio)
        If String.IsNullOrEmpty(Me.txtUser.Text.Trim) = True Then Me.txtUser.Focus() : Throw New Exception(My.Resources.strWinFormsSetUpAssistantFormMensajeCampoObligatorio)
        Return True
    End Function

    Private Sub wizardPage1_PageInit(ByVal sender As Object, ByVal e As EventArgs) Handles wizardPage1.PageInit
        Me.migrateProjectsXtraUserControl.LoadProjects()
        ' Cancel is disabled on the migration page once it is shown.
        DirectCast(Me.wizardPage1, DevExpress.XtraWizard.BaseWizardPage).AllowCancel = False
    End Sub

    Private Sub wizardPage1_PageValidating(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles wizardPage1.PageValidating
        ' A complete migration passes at once; otherwise the user is asked, and Yes lets the
        ' wizard continue with the migration unfinished.
        If Me.migrateProjectsXtraUserControl.Complete Then e.Valid = True : Exit Sub
        If MessageBox.Show(My.Resources.strWinFormsSetUpAssistantFormMensajeProyectosAdministrativos + Environment.NewLine + My.Resources.strWinFormsSetUpAssistantFormMensajeCancelarConfirmacion,
                           My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            e.Valid = True
        Else
            e.Valid = False
        End If
    End Sub

    Private Sub wizardPage2_PageInit(sender As Object, e As EventArgs) Handles wizardPage2.PageInit
        ' Puts the cursor in the initials field, the first field the super user worker reads.
        Me.XtraCreateSuperUserUserControl.InitialsTextEdit.Focus()
    End Sub

    Private Sub initializeWizardPage_PageInit(sender As Object, e As EventArgs) Handles initializeWizardPage.PageInit
        Me.txtServer.Focus()
    End Sub

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Index 0 asks the user, index 5 closes freely and any other page keeps the form open, so
        ' the Finish DialogResult only closes the form when the selected page index is 5 or the
        ' user confirms on index 0.
        Dim pageIndex As Integer = Me.wizardControl.SelectedPageIndex
        Select Case pageIndex
            Case 0 : e.Cancel = CancelAbort()
            Case 5 : e.Cancel = False
            Case Else : e.Cancel = True
        End Select

    End Sub

    ''' <summary>
    ''' Inverted for use as e.Cancel: Yes (abort) returns False so the close goes ahead, No returns
    ''' True to keep the form open.
    ''' </summary>
    Private Function CancelAbort() As Boolean

        If MessageBox.Show(My.Resources.strWinFormsSetUpAssistantFormMensajeConfirmarAbortar + Environment.NewLine + My.Resources.strWinFormsSetUpAssistantFormMensajeConfirmarTerminar,
                           My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnUpdateProducts_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click

        ' Hands the product update to the control's own assistant.
        Me.updateProductsXtraUserControl.OpenAssistantUpdate()

    End Sub

    ''' <summary>
    ''' Maps each step of the connection worker to UI changes on initializeWizardPage: Start locks
    ''' Next and shows the splash, Error re-enables Next so the user can retry with other values,
    ''' Finish re-enables Next and advances, and Finally hides the splash and restores
    ''' bEnableEvents.
    ''' </summary>
    Private Function BackgroundCallBackCopyProjectsBasesMethod(ByVal sender As Object, ByVal e As PROCNASA.BackgroundTask.CLS_BackgroundResponse) As Boolean
        Dim step_custom_ As String

        Try
            step_custom_ = e.Response.StepCustom
            Select Case step_custom_
                Case BackgroundDoWorkError
                    MessageBox.Show(e.Response.StrValue, My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    'Allows next page.
                    DirectCast(Me.initializeWizardPage, DevExpress.XtraWizard.BaseWizardPage).AllowNext = True

                    'Close loading panel.
                    Me.loadingSplash.Hide()

                ' Only raised when the worker failed while cancellation was pending.
                Case BackgroundDoWorkCancelled
                    MessageBox.Show(My.Resources.strWinFormsSetUpAssistantFormConectandoServidorBasesDeDatos, My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Case BackgroundDoWorkStart
                    ' Keeps guarded handlers idle until the Finally step sets the flag back.
                    bEnableEvents = False

                    'Show load control.
                    Me.loadingSplash.Show(My.Resources.strTitulosVentanasMensajeInformativo, My.Resources.strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativosYUsuarios)

                    Me.SetProgramMessage(My.Resources.strWinFormsSetUpAssistantFormMigrandoProyectosAdministrativos)

                    'Disable next button, to prevent avoid continue with the wizard process.
                    DirectCast(Me.initializeWizardPage, DevExpress.XtraWizard.BaseWizardPage).AllowNext = False

                ' The worker raises Finally last in every outcome, so the splash is hidden and
                ' events restored after Error, Cancelled or Finish alike.
                Case BackgroundDoWorkFinally
                    'Close loading control
                    Me.loadingSplash.Hide()
                    bEnableEvents = True
                Case BackgroundDoWorkFinish

                    DirectCast(Me.initializeWizardPage, DevExpress.XtraWizard.BaseWizardPage).AllowNext = True

                    Me.SetProgramMessage(String.Empty)

                    ' This is the only place the first page advances, because its validating
                    ' handler always leaves e.Valid False.
                    Me.wizardControl.SetNextPage()

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.strTituloVentanaMensajeErrorControlesWindows)
        End Try
    End Function

    ''' <summary>
    ''' Runs on a worker thread. The steps are ordered so each one only runs after the previous
    ''' succeeded: save the connection remotely, create the database, publish the settings globally,
    ''' then store the license remotely and locally; Finish is raised only after all of them, and
    ''' Finally is always raised last.
    ''' </summary>
    Private Sub BackgroundCallBackCopyProjectsBasesConfirmDoWork(ByVal backgroundCallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack)
        Try
            backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkStart})

            ' A result of zero or less skips every later step and reports an invalid connection
            ' through the Error step.
            transaction = service.SaveDbMinetraConnection(Me.LicenseInfo.SerialKey, Me.LicenseInfo.Id, sqlConnectionInfo)

            If transaction > 0 Then

                'Create database
                chkProject.CreateDbMinetraDatabase(projectInfo)

                ' These values are published to the global configuration only after the database
                ' was created, and the DbMinetra flag follows them.
                PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraServer = projectInfo.MinetraServer
                PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraUser = projectInfo.MinetraUser
                PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraPassword = projectInfo.MinetraPassword
                PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraDataBase = projectInfo.MinetraDatabase
                PROCNASA.GLOBAL.ConnectionExistsDbMinetra = If(CoreFoundation.Corp.BusinessLayer.CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra(), LORVAVEX.CLS_ENUMERATORS.eBoolean.SI, LORVAVEX.CLS_ENUMERATORS.eBoolean.NO)


                ' Copies client, serial key, project and user limits and expiration from the
                ' entered license into the service's license type.
                With minetraLicense
                    .ClientId = Me.LicenseInfo.ClientId
                    .SerialKey = Me.LicenseInfo.SerialKey
                    .MaximumProjects = Me.LicenseInfo.MaximumProjects
                    .MaximumUsers = Me.LicenseInfo.MaximumUsers
                    .ExpirationDate = Me.LicenseInfo.ExpirationDate
                End With

                'Save first local license.
                Me.service.SaveLicence(minetraLicense)

                Dim minetraLicenseLocal = New CoreFoundation.Chk_Net.BusinessLayer.CLS_LocalLicense()
                ' Stores the same license locally after the remote save, so a failure in
                ' SaveLicence leaves no local copy.
                minetraLicenseLocal.SaveDbMinetraLocal(Me.LicenseInfo)

                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkFinish})

            Else
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkError, .StrValue = String.Format(My.Resources.strWinFormsSetUpAssistantFormMensajeFormatoErrorServidorBasesDeDatos, My.Resources.strWinFormsSetUpAssistantFormMensajeConexionInvalida)})
            End If

        Catch ex As Exception
            ' An exception with cancellation pending is reported as Cancelled rather than as an
            ' error message.
            If Not backgroundCallBack.CancellationPending Then
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkError, .StrValue = String.Format(My.Resources.strWinFormsSetUpAssistantFormMensajeFormatoErrorServidorBasesDeDatos, ex.Message)})
            Else
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkCancelled})
            End If
        Finally
            backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkFinally})
        End Try
    End Sub

    ''' <summary>
    ''' Maps the super user worker's steps to wizardPage2: Start locks Next and shows the splash,
    ''' Error shows the message and re-enables Next for a retry, Finish advances the wizard, and
    ''' Finally hides the splash and restores bEnableEvents.
    ''' </summary>
    Private Function BackgroundUpdateProducts(ByVal sender As Object, ByVal e As PROCNASA.BackgroundTask.CLS_BackgroundResponse) As Boolean

        Dim step_custom_ As String

        Try
            step_custom_ = e.Response.StepCustom
            Select Case step_custom_
                Case BackgroundDoWorkError
                    MessageBox.Show(e.Response.StrValue, My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    'Allows next page.
                    DirectCast(Me.wizardPage2, DevExpress.XtraWizard.BaseWizardPage).AllowNext = True
                ' Reuses the same cancellation text as the connection worker.
                Case BackgroundDoWorkCancelled
                    MessageBox.Show(My.Resources.strWinFormsSetUpAssistantFormConectandoServidorBasesDeDatos, My.Resources.strTituloVentanaMensajeErrorControlesWindows, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Case BackgroundDoWorkStart
                    bEnableEvents = False

                    'Disable next button, to prevent avoid continue with the wizard process.
                    DirectCast(Me.wizardPage2, DevExpress.XtraWizard.BaseWizardPage).AllowNext = False

                    'Show load control.
                    Me.loadingSplash.Show(My.Resources.strTitulosVentanasMensajeInformativo, My.Resources.strWinFormsSetUpAssistantFormMigrandoDatosUsuario)

                    Me.SetProgramMessage(My.Resources.strWinFormsSetUpAssistantFormMigrandoDatosUsuario)

                Case BackgroundDoWorkFinally
                    'Close loading control
                    Me.loadingSplash.Hide()
                    bEnableEvents = True
                Case BackgroundDoWorkFinish
                    ' Advancing here is what moves past wizardPage2, since its validating handler
                    ' leaves e.Valid False.
                    Me.wizardControl.SetNextPage()
                    Me.SetProgramMessage(String.Empty)
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.strTituloVentanaMensajeErrorControlesWindows)
        End Try
    End Function

    ''' <summary>
    ''' Runs on a worker thread: it builds the super user from the control's text fields, saves it
    ''' as the root user for the license serial key, and only on a positive ID gives the control the
    ''' license and creates the user before reporting Finish.
    ''' </summary>
    Private Sub BackgroundCallBackConfirmDoWork(ByVal backgroundCallBack As PROCNASA.BackgroundTask.CLS_BackgroundCallBack)

        Try
            backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkStart})

            Dim superUser As New CoreFoundation.DbMinetraWS.CLS_SuperUserInfo
            With superUser
                .Initials = Me.XtraCreateSuperUserUserControl.InitialsTextEdit.Text
                .Name = Me.XtraCreateSuperUserUserControl.NameTextEdit.Text
                .Password = Me.XtraCreateSuperUserUserControl.PasswordTextEdit.Text
                .Login = Me.XtraCreateSuperUserUserControl.UserNameTextEdit.Text
                .Email = Me.XtraCreateSuperUserUserControl.EmailTextEdit.Text
                .Telefono = Me.XtraCreateSuperUserUserControl.TelefonoTextEdit.Text
            End With

            ' The returned ID is kept in adminUser so the check below and the error text both use
            ' it.
            adminUser.ID = Me.service.SaveRootUser(Me.LicenseInfo.SerialKey, superUser)
            If adminUser.ID > 0 Then
                Me.XtraCreateSuperUserUserControl.License = Me.LicenseInfo.SerialKey
                Me.XtraCreateSuperUserUserControl.CreateUser()
                ' Finish is raised only when SaveRootUser returned a positive ID, so the wizard
                ' moves on only in that case.
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkFinish})
            Else
                ' The non-positive ID is passed as the format argument of the error text.
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkError, .StrValue = String.Format(My.Resources.strWinFormsSetUpAssistantFormCrearSuperUsuarioMensajeError, adminUser.ID)})
            End If
        Catch ex As Exception
            ' As in the connection worker, a pending cancellation turns any exception into the
            ' Cancelled step.
            If Not backgroundCallBack.CancellationPending Then
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkError, .StrValue = String.Format(My.Resources.strWinFormsSetUpAssistantFormMensajeFormatoErrorServidorBasesDeDatos, ex.Message)})
            Else
                backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkCancelled})
            End If
        Finally
            ' Always raised, so the UI handler can hide the splash and restore bEnableEvents
            ' whatever happened.
            backgroundCallBack.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = BackgroundDoWorkFinally})
        End Try
    End Sub

    Private Sub wizardPage3_PageInit(sender As Object, e As EventArgs) Handles wizardPage3.PageInit
        ' Loads the update control's data each time the products page is initialized.
        Me.updateProductsXtraUserControl.LoadDataControl()
    End Sub
End Class
End Namespace

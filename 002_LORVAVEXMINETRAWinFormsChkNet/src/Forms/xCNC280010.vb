' A DevExpress wizard form that updates a named package from oldVersion to SatelliteVersion in two
' stages: a requirements check, then a download, optional database backup and update run. Each
' stage runs on a worker thread started through objInstall.CallBack.RunMethod. Progress comes back
' as CLS_BackgroundResponse events to objInstall_GeneralCallBack, which dispatches on StepCustom,
' updates rows of the step tables bound to the grids, enables or disables wizard pages and moves
' to WizardPage1 when a stage ends. The form's handlers share state across threads through the
' flags VerifyResult, Result, CancelProcess and bInstalling and through objInstall.doBackup.
' FORM_Load must run first, because it creates the callback object and its handler.
Imports System.IO
Imports DevExpress.XtraWizard
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls
Imports LORVAVEX.EVRERA.DataAccess.SqlHelper
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller.CLS_Processes

Namespace Forms

    ''' <summary>
    ''' Wizard form whose page commits launch the background stages. Its callbacks then steer which
    ''' pages may advance or cancel.
    ''' </summary>
    Public Class xCNC280010

#Region "Constructors and Destructors"

        ''' <summary>
        ''' Constructor de la clase xCNC280010
        ''' </summary>
        Public Sub New()
            MyBase.New()

            ' Set before InitializeComponent so the default is in place before any designer code
            ' runs. Callers set it to True afterwards to request the reduced update steps.
            Me.OnlyUpdateDlls = False

            'This call is required by the Windows Form Designer.
            InitializeComponent()
        End Sub

#End Region

#Region " Variables "

        ''' <summary>
        ''' Every field from here on belongs to one installer run. objInstall is the single
        ''' installer whose CallBack carries both background stages and their progress events.
        ''' </summary>
        Private lstProjectsInfo As New List(Of CLS_SatelliteInstaller.CLS_ProjectInfo)
        Private lstProductsInfo As List(Of CLS_SatelliteInstaller.CLS_ProductInfo)
        Private objInstall As New CLS_SatelliteInstaller
        Private objProjectInfo As New CLS_SatelliteInstaller.CLS_ProjectInfo
        Public Installdependence As Boolean = False
        ''' <summary>
        ''' Verification step rows shown in GridControl2. They are built in FORM_Load, so status
        ''' updates from the requirements check always have a table to write into.
        ''' </summary>
        Private dtVerifySteps As DataTable
        ''' <summary>
        ''' Update step rows shown in GridControl1. They are rebuilt on each WizardPage4 commit just
        ''' before DownLoadFiles starts, so their layout matches the current OnlyUpdateDlls and
        ''' doBackup choices.
        ''' </summary>
        Private dtUpdateSteps As DataTable
        ''' <summary>
        ''' Written by DownLoadFiles on the worker thread and read by the WizardPage1 validation. It
        ''' stays Nothing until a download starts, and File.Exists then returns False, so no log
        ''' text is appended.
        ''' </summary>
        Private LocalLogPath As String
        Private bDownloading As Boolean = False
        Private objProcess As CLS_Process
        Private objWebClient As System.Net.WebClient
        Private bDownloadComplete As Boolean = False
        Private lstFiles As New List(Of String)
        Private intStep As Integer = 1
        ''' <summary>
        ''' Set True by DownLoadFiles from installComplete, or by ActualizarEstadoRegla when the
        ''' final DeleteZip step reports 100. It decides which message WizardPage1 shows and whether
        ''' a cancel jumps ahead.
        ''' </summary>
        Public Result As Boolean
        Private boletin As ProductsService.CLS_InstalacionInfo
        Private strCreationDate As String = String.Empty
        Private lstMessages As New List(Of String)
        Private arrReglas As ProductsService.CLS_ReglaInfo()
        ''' <summary>
        ''' True from the WizardPage4 commit onward. It makes the Cancel button ask for confirmation
        ''' and abort the worker instead of closing the form.
        ''' </summary>
        Private bInstalling As Boolean = False
        ''' <summary>
        ''' Set only when the user confirms cancelling a running install. Once set, failure messages
        ''' are suppressed and ActualizarEstadoRegla decides when to jump to WizardPage1.
        ''' </summary>
        Private CancelProcess As Boolean = False
        ''' <summary>
        ''' Copied from objInstall.VerifyComplete when the requirements check ends. Leaving the
        ''' verification stage while it is False asks for confirmation.
        ''' </summary>
        Private VerifyResult As Boolean = False
        Private objCallBack As CLS_BackgroundCallBack
        Private Throbber As CTRL_LoadingSplash
        Private objWaitEvent As New System.Threading.ManualResetEventSlim(False)

#End Region

#Region " Propiedades "

        Public Property SatelliteName As String

        Public Property SatelliteVersion As String

        Public Property ProyectInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo

        Public Property oldVersion As String

        Private mAutomatic As String

        ''' <summary>
        ''' The flag is kept as text in mAutomatic. The setter writes "True" or "False" through
        ''' CStr, and the getter converts that text back with CBool.
        ''' </summary>
        Public Property Automatic As Boolean
            Get
                Return CBool(mAutomatic)
            End Get
            Set(value As Boolean)
                mAutomatic = CStr(value)
            End Set
        End Property

        Public Property EnableForm As Boolean

        Public Property NameForm As Form

        Public Property OnlyUpdateDlls As Boolean

#End Region

#Region " Métodos de eventos de controles del formulario "

#Region " Form "

        ''' <summary>
        ''' Prepares the wizard before the user acts. It fills titles and placeholders, wires the
        ''' progress callback, and loads the verification step table. It also presets the backup
        ''' choice from the client configuration. Any failure is reported in a message box, and the
        ''' form stays open.
        ''' </summary>
        Private Sub FORM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            Try

                FormNameBarStaticItem.Caption = Name

                WizardControl1.NextText = "Revisar Paquetes"
                Text = String.Format("{0} {1} {2}", "Instalador", SatelliteName, SatelliteVersion)
                ' Swaps the #Old# marker for "name version - oldVersion". The next line then fills
                ' {0} and {1} positional placeholders in the same page text.
                WizardPage1.Text = WizardPage1.Text.Replace("#Old#", String.Format("{0} {1} - {2}", SatelliteName, SatelliteVersion, oldVersion))
                WizardPage1.Text = String.Format(WizardPage1.Text, SatelliteName, strCreationDate)
                LabelControl3.Text = String.Format(LabelControl3.Text, SatelliteName, SatelliteVersion)
                objInstall.CallBack = New CLS_BackgroundCallBack()
                ' Every progress event from both background stages reaches
                ' objInstall_GeneralCallBack through this one handler. Nothing is reported to the
                ' form before this line runs.
                AddHandler objInstall.CallBack.GralCallBack, AddressOf objInstall_GeneralCallBack
                Throbber = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Ring, DevExpress.Utils.HorzAlignment.Default)

                ' The shared image collection must be set before any step table is built or
                ' updated. GetImageFromCollection reads its status icons from it.
                CLS_Process.StatusImageCollection = bImages

                objProcess = New CLS_Process
                ' ShownSteps renames the default verification columns to the names the grid and
                ' the callback filters use, such as CurrentStep and Status.
                dtVerifySteps = ShownSteps(CLS_Process.FillDefaultStepsVerify())
                GridControl2.DataSource = dtVerifySteps

                Dim objConfig = New CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration().GetConfig()

                If objConfig IsNot Nothing Then

                    ' Never and Always set the checkbox and doBackup directly. With no
                    ' configuration, or any other frequency, both keep their defaults, and the
                    ' user can still toggle the checkbox.
                    Select Case objConfig.BackupFrecuency
                        Case CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo.backupsFrecuency.Never
                            CheckEdit1.Checked = False
                            objInstall.doBackup = False
                        Case CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo.backupsFrecuency.Always
                            CheckEdit1.Checked = True
                            objInstall.doBackup = True
                        Case CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo.backupsFrecuency.Daily

                            Dim _LicenseService As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

                            _LicenseService.LicenseServiceActive()

                            Dim lastDayBackup As Date = VerifyLastBackup(_LicenseService.GetProject(CInt(PROCNASA.[GLOBAL].CONFIG.ProjectCode)).EbookDatabase)

                            ' Only the date parts are compared. A last backup taken earlier today
                            ' compares as 0, so today's run skips the backup. A backup from any
                            ' earlier day turns the backup on.
                            If (DateTime.Compare(lastDayBackup.Date, DateTime.Now.Date) = 0) Then
                                CheckEdit1.Checked = False
                                objInstall.doBackup = False
                            Else
                                CheckEdit1.Checked = True
                                objInstall.doBackup = True
                            End If

                    End Select

                End If

            Catch ex As System.Exception
                MessageBox.Show(String.Format("Actualización de la Licencia" & vbNewLine & "Se encontró el siguiente error: " & vbNewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End Sub

#End Region

#Region " Welcome Form "

        ''' <summary>
        ''' Handles the PageCommit event of the WelcomeWizardPage2 control.
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        Private Sub WelcomeWizardPage2_PageCommit(ByVal sender As System.Object, ByVal e As EventArgs) Handles WelcomeWizardPage2.PageCommit

            ' Committing the welcome page switches the button captions and starts the requirements
            ' check on a worker thread. Its results arrive later through the
            ' VerifyRequirementstInstall callback case.
            Try

                WizardControl1.NextText = "Instalar Paquetes"
                WizardControl1.FinishText = "Realizar Instalacion"

                ' The installer needs the project info before the check starts, because the check
                ' runs inside objInstall on another thread.
                objInstall.ProyectINFOInstall = ProyectInfo

                objInstall.CallBack.RunMethod(New System.Threading.Thread(AddressOf InstallDependencies))

            Catch ex As Exception
                MessageBox.Show(String.Format("Verificación de la Licencia" & vbNewLine & "Se encontró el siguiente error: " & vbNewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End Sub

        ''' <summary>
        ''' Handles the PageCommit event of the WizardPage4 control.
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        Private Sub WizardPage4_PageCommit(ByVal sender As System.Object, ByVal e As EventArgs) Handles WizardPage4.PageCommit

            Try

                ' The question is asked only for a full update with backup enabled and a backup
                ' size of at least 5. For example, a size of 12 triggers the prompt and a size of
                ' 3 does not. Answering No turns the backup off before the step table is built.
                If Me.objInstall.doBackup AndAlso Not Me.OnlyUpdateDlls AndAlso (Me.objInstall.backupSize >= 5) Then
                    If (MessageBox.Show(String.Format("Existe un backup de la base de datos de Chk_Net con un tamaño de {0}MB." & Environment.NewLine & Environment.NewLine &
                                                      "Desea continuar con la copia a la nueva versión?",
                                                      Me.objInstall.backupSize), "Instalación de Licencia", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No) Then
                        Me.objInstall.doBackup = False
                    End If
                End If

                bInstalling = True

                WizardControl1.NextText = "Actualizar Dependecias"

                ' The update step list depends on OnlyUpdateDlls and doBackup, so it must be built
                ' after the backup question has been settled.
                dtUpdateSteps = ShownSteps(CLS_Process.FillDefaultStepsUpdate(OnlyUpdateDlls, Me.objInstall.doBackup))

                GridControl1.DataSource = dtUpdateSteps

                ' Finishing stays blocked until ActualizarEstadoRegla sees the DeleteZip step
                ' complete at 100.
                CType(CompletionWizardPage1, BaseWizardPage).AllowNext = False

                ' Runs the download and install on a worker thread. The steps report back through
                ' the VERIFY_REQUIREMENTS_INSTALL callback case into dtUpdateSteps.
                objInstall.CallBack.RunMethod(New System.Threading.Thread(AddressOf DownLoadFiles))

            Catch ex As Exception

            End Try

        End Sub

#End Region

#End Region

#Region " Métodos de eventos de controles del diseñador "

#Region " SimpleButton_Estudeer_Click "

        Private Sub SimpleButton_Estudeer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click

            Try

                ' bEnableEvents guards against re-entry, so a second click while the first is
                ' handled does nothing. The Finally block always turns the guard back on.
                If bEnableEvents Then
                    bEnableEvents = False

                    If Not String.IsNullOrEmpty(boletin.URLBoletin) Then
                        If boletin.URLBoletin.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse
                           boletin.URLBoletin.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                            System.Diagnostics.Process.Start(boletin.URLBoletin)
                        End If
                    End If

                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Se produjo un error al reconfigurar la cuenta Estudeer." & vbNewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                bEnableEvents = True
            End Try
        End Sub

#End Region

#Region " SimpleButton_Verify_Click "

        Private Sub SimpleButton_Verify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click

            Try

                ' A new check starts only when none has run or the previous thread has finished.
                ' This keeps two checks from running at once on the shared objInstall.
                If IsNothing(objInstall.CallBack.ThreadToRun) OrElse objInstall.CallBack.ThreadToRun.IsAlive = False Then

                    objInstall.CallBack.RunMethod(New System.Threading.Thread(AddressOf InstallDependencies))

                End If

            Catch ex As System.Exception
                MessageBox.Show(String.Format("Actualización de la Licencia" & vbNewLine & "Se encontró el siguiente error: " & vbNewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End Sub

#End Region

#Region " SimpleButton_Dependencies_Click "

        Private Sub SimpleButton_Dependencies_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click

            Try

                ' Opens the dependency status dialog modally with the old and new versions. The
                ' Using block disposes the dialog when it closes.
                Using frmDependencies As New xCNC290010()
                    frmDependencies.SatelliteName = SatelliteName
                    frmDependencies.OldVersion = oldVersion
                    frmDependencies.NewVersion = SatelliteVersion
                    frmDependencies.ShowDialog()
                End Using

            Catch ex As System.Exception

                MessageBox.Show(String.Format("Se produjo un error al intentar abrir la inforamción del estado actual de las dependencias." & vbNewLine & "Mensaje de error: {0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End Try

        End Sub

#End Region

#Region " INSTALL.NEW VERSION "

        ''' <summary>
        ''' XtraWizard_CancelClick
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub XtraWizard_CancelClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl1.CancelClick

            Try

                ' The wizard's own cancel action is always suppressed. This handler alone decides
                ' between aborting the install and closing a form.
                e.Cancel = True

                If bInstalling Then
                    If (MessageBox.Show(vbNewLine & "Si cancela esta ventana se puede interrumpir el proceso de instalación" & vbNewLine &
                       "inconclusamente, necesita reponer el proceso de instalación en otro momento" & vbNewLine &
                       "Desea cancelar el proceso de instalación?",
                       "Cancelando el proceso de instalación de la Licencia", MessageBoxButtons.YesNo,
                       MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes) Then

                        ' The flag is set before Abort, so callbacks raised while the worker stops
                        ' already see the cancellation and hold back their error messages.
                        CancelProcess = True

                        objInstall.CallBack.Abort()

                        CompletionWizardPage1.AllowCancel = False
                    End If
                ElseIf EnableForm AndAlso NameForm IsNot Nothing Then
                    NameForm.Close()
                Else
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("Actualización de la Licencia" & vbNewLine & "Se encontró el siguiente error: " & vbNewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End Sub


        Private Sub lnkLnk_HyperlinkClick(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles LabelControl2.HyperlinkClick

            Try
                ' Opens the clicked link with the shell. Any failure is ignored.
                System.Diagnostics.Process.Start(e.Link)
            Catch ex As System.Exception

            End Try

        End Sub

        ''' <summary>
        ''' XtraWizard1_PageValidating
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub XtraWizard1_PageValidating(ByVal sender As Object, ByVal e As DevExpress.XtraWizard.WizardPageValidatingEventArgs) Handles WizardPage1.PageValidating
            Try
                ' Reaching this page ends the process, so cancelling from the completion page is
                ' disabled.
                CType(CompletionWizardPage1, BaseWizardPage).AllowCancel = False

                ' When the install did not succeed, a message replaces the label text. A cancelled
                ' run asks to restart the install for the named package. Otherwise the text lists
                ' the required dependencies, with placeholders {1} to {3} filled with empty
                ' strings.
                If Not Result Then
                    Dim strMsgVerificar As String = String.Empty

                    If CancelProcess Then
                        strMsgVerificar = "Se produjo un Error con la Instalación de la Licencia, por favor vuelva a Iniciar la Instalación de {0}"
                    Else
                        strMsgVerificar = "Antes de realizar esta instalación, tiene que verificar que tiene instaladas las dependecias mínimas necesarias." & vbNewLine &
                                          "Si no está seguro de estas dependencias haga click en el boton de Cancelar para que le ayude a verificar," &
                                          "estas son:{1}" & vbNewLine & vbNewLine &
                                          "INSTALAR DEVEXPRESS VERSIÓN {2}" & vbNewLine & vbNewLine &
                                          "INSTALAR MICROSOFT SQL SERVER COMPACT EDITION {3}"
                    End If

                    LabelControl3.Text = String.Format(strMsgVerificar, SatelliteName, String.Empty, String.Empty, String.Empty)
                End If

                ' Appends the install log when it exists. For log lines "a" and "b", the label
                ' becomes its text + "*" + new line + "a*b".
                If IO.File.Exists(LocalLogPath) Then
                    LabelControl3.Text = String.Format("{0}{1}" & vbNewLine & "{2}", _
                                                       LabelControl3.Text, _
                                                       "*", _
                                                       String.Join("*", IO.File.ReadAllLines(LocalLogPath)))
                End If
            Catch ex As System.Exception

            End Try

        End Sub

#Region " OVERLOAD OF CallBackMethods "

        ''' <summary>
        ''' Llamada al método que se encuentra enlazado con los eventos para desplegar el estado del progreso de la rutina
        ''' </summary>
        ''' <param name="sender">Objeto que refiere al evento que lanzo este método</param>
        ''' <param name="response">Parámetro de respuesta enviado por el evento para comunicar con el formulario</param>
        Private Sub objInstall_GeneralCallBack(ByVal sender As Object, ByVal response As CLS_BackgroundResponse)

            Try

                ' StepCustom holds the callback step as text, so each Case converts its constant
                ' to String before matching.
                Select Case response.Response.StepCustom

                    Case CType(STEP_CUSTOM.InstallDependencies, String)

                        bEnableEvents = False

                    ' Progress from the update stage: each StatusStep updates the dtUpdateSteps
                    ' row whose CurrentStep equals the step's number, then the rule logic runs.
                    Case CType(VERIFY_REQUIREMENTS_INSTALL, String)

                        If Not response.Response.Obj Is Nothing Then

                            Dim oProcess As StatusStep = TryCast(response.Response.Obj, StatusStep)

                            If oProcess IsNot Nothing Then

                                Dim strFilterDependeceLastStepW As String = String.Empty

                                ' Builds a DataTable filter such as "CurrentStep = 3" from the
                                ' numeric value of the step enum.
                                strFilterDependeceLastStepW = String.Format("{0} = {1}", "CurrentStep", CType(oProcess.CurrentStep, Int32))

                                Dim rowsDependencyStep As DataRow()

                                rowsDependencyStep = dtUpdateSteps.Select(strFilterDependeceLastStepW)

                                If rowsDependencyStep IsNot Nothing AndAlso rowsDependencyStep.Count > 0 Then

                                    With rowsDependencyStep(0)
                                        'Modificar el estado del paso del proceso de verificacion de la licencia o las dependencias
                                        .BeginEdit()

                                        .Item("Status") = CLS_Process.GetImageFromCollection(oProcess.Status)

                                        ' A negative ProgressAmount, or a Nothing Message, leaves
                                        ' the existing cell unchanged. Status is always replaced.
                                        If oProcess.ProgressAmount >= 0 Then
                                            .Item("ProgressAmount") = oProcess.ProgressAmount
                                        End If

                                        If oProcess.Message IsNot Nothing Then
                                            .Item("Message") = oProcess.Message
                                        End If

                                        .EndEdit()

                                    End With

                                End If

                                ' Runs for each update step, including ones without a matching
                                ' row. This is where completion, error and cancel navigation are
                                ' decided.
                                ActualizarEstadoRegla(oProcess)

                            End If


                        End If

                    ' Progress from the requirements check. These rows live in dtVerifySteps, and
                    ' the Message cell is always overwritten.
                    Case CType(STEP_CUSTOM.VerifyRequirementstInstall, String)

                        Dim oProcess As StatusVerifyStep = TryCast(response.Response.Obj, StatusVerifyStep)

                        If oProcess IsNot Nothing Then
                            Dim filterRows As DataRow()
                            Dim strFilterRows As String = String.Empty
                            strFilterRows = String.Format("{0} = {1}", "CurrentStep", CType(oProcess.CurrentStep, Int32))
                            filterRows = dtVerifySteps.Select(strFilterRows)
                            If filterRows IsNot Nothing AndAlso filterRows.Count > 0 Then
                                With filterRows(0)
                                    .BeginEdit()
                                    .Item("Status") = CLS_Process.GetImageFromCollection(oProcess.Status)
                                    .Item("Message") = oProcess.Message
                                    .EndEdit()
                                End With
                            End If

                            ' Next on WizardPage4 is only opened by the Dependence step. Any other
                            ' verification step closes it again, so the page can advance only
                            ' after a non-error Dependence report.
                            If oProcess.CurrentStep = CLS_Process.VerifySteps.Dependence Then

                                If oProcess.Status = CLS_Process.StatusStepType._Error Then
                                    CType(WizardPage4, BaseWizardPage).AllowNext = False

                                    If MessageBox.Show(oProcess.Message, gCAPTION_ATT01035, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

                                        ' Takes the text after the first comma, drops its first 33
                                        ' characters and trims the rest. This works only while the
                                        ' error message keeps that layout.
                                        Dim strVersion As String = oProcess.Message.Split(","c)(1).Remove(0, 33).Trim

                                        Dim installLogic As New CLS_Processes


                                        ' The wizard is hidden and handed to InstallDependency, so
                                        ' the dependency installer runs with this form passed in.
                                        Me.Hide()

                                        installLogic.InstallDependency(ProyectInfo, strVersion, Me, False)

                                    Else
                                        MessageBox.Show(gENT_CAPTION1_W221, gCAPTION_ATT01035, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        ' Declining to install the missing dependency ends the
                                        ' wizard.
                                        Me.Close()
                                    End If

                                Else
                                    CType(WizardPage4, BaseWizardPage).AllowNext = True

                                    ' A completed check skips straight to WizardPage1. Any other
                                    ' non-error status only enables Next.
                                    If oProcess.Status = CLS_Process.StatusStepType._Completed Then
                                        WizardControl1.SelectedPage = WizardPage1
                                    End If

                                End If

                            Else

                                CType(WizardPage4, BaseWizardPage).AllowNext = False

                            End If

                        End If

                    ' Used for final errors from DownLoadFiles and ActualizarEstadoRegla. MssgGral
                    ' takes precedence over StrValue for the message text. No message is shown
                    ' after a cancel, and in every case the busy indicator is hidden.
                    Case CType(THROBBER_RUN_BACKGROUND_PLEASE_WAIT, String)

                        bEnableEvents = True

                        If Not response.Response.StrValue.Contains("Proceso cancelado") AndAlso Not CancelProcess Then

                            MessageBox.Show(If(String.IsNullOrEmpty(response.Response.MssgGral), response.Response.StrValue, response.Response.MssgGral), gGral_Titulo, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            ' After an error the user cannot cancel from the final page, and the
                            ' wizard moves there to show the outcome.
                            CType(WizardPage1, BaseWizardPage).AllowCancel = False

                            Me.WizardControl1.SelectedPage = Me.WizardPage1

                        End If

                        Throbber.Hide()

                    Case CType(THROBBER_STOP_BACKGROUND_PLEASE_WAIT_2, String)

                        bEnableEvents = True

                        CType(WizardPage1, BaseWizardPage).AllowNext = True
                        Throbber.Hide()

                End Select

            Catch ex As System.Exception
                MessageBox.Show(String.Format("Se produjo un error inesperado a la hora de instalar las dependencia" & vbNewLine & "Mensaje de error original: {0}", ex.Message), gGral_Titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End Sub

#End Region

#End Region

#End Region

#Region " InstallDependencies "

        ''' <summary>
        ''' Describe la etapa 1 de la instalación, la verificación de las Dependencias de la Licencia
        ''' </summary>
        Private Sub InstallDependencies()

            ' Runs on the worker thread. The name and version are copied into the installer first
            ' because VerifyRequirementstInstall reads them from there.
            Try
                objInstall.SatelliteName = SatelliteName
                objInstall.SatelliteVersion = SatelliteVersion

                objInstall.VerifyRequirementstInstall()

                ' Read afterwards by XtraWizard1_SelectedPageChanging to decide whether leaving
                ' the verification page needs confirmation.
                Me.VerifyResult = objInstall.VerifyComplete

            Catch ex As System.Exception
                MessageBox.Show(String.Format("Se produjo un error a la hora de instalar las dependencia" & vbNewLine & "Mensaje de error original: {0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

        End Sub

#End Region

#Region "Download and Install "

        ''' <summary>
        ''' Descarga la aplicación y la sobre escribe, o la instala.
        ''' </summary>
        Private Sub DownLoadFiles()

            ' Runs on the worker thread. Every download and backup path comes from one
            ' CLS_PathFiles built from the name and both versions.
            Try
                Dim objPath As New CLS_PathFiles(SatelliteName, oldVersion, SatelliteVersion)
                Dim strMainPath As String = objPath.MainPath

                ' These shared CLS_Process paths must be set before NewInstallSatellites, since
                ' the install steps run after this point.
                CLS_Process.PathFiles.MainPath = strMainPath

                LocalLogPath = objPath.LogFullFileName

                CLS_Process.PathFiles.DownloadFullFolderName = objPath.DownloadFullFolderName
                CLS_Process.PathFiles.DownloadFullFileName = objPath.DownloadFullFileName
                CLS_Process.PathFiles.BackupFullFolderName = objPath.BackupFullFolderName
                CLS_Process.PathFiles.BackupFullFileName = objPath.BackupFullFileName

                ' The log folder is the folder of the log file, so "C:\x\log\a.txt" gives "C:\x\log"
                ' (the path is built by Path.Combine, with the platform's separator).
                If Not IO.Directory.Exists(IO.Path.GetDirectoryName(objPath.LogFullFileName)) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(objPath.LogFullFileName))
                End If

                objInstall.KeepDownloadedFile = False

                objInstall.isInstallProcess = False

                objInstall.OnlyUpdateDlls = Me.OnlyUpdateDlls

                ' The product record carries both versions, so the installer can work from
                ' oldVersion to SatelliteVersion.
                Dim prdInfo As New CLS_SatelliteInstaller.CLS_ProductInfo() With {.Name = SatelliteName, .Version = oldVersion, .NewVersion = SatelliteVersion}

                objInstall.NewInstallSatellites(prdInfo)

                ' Result is also set to True by ActualizarEstadoRegla. Whichever runs last decides
                ' the value read by WizardPage1 validation.
                Result = objInstall.installComplete

            Catch ex As System.Exception
                ' An exception here is not shown directly. It is sent through the callback as a
                ' THROBBER_RUN_BACKGROUND_PLEASE_WAIT event, whose handler shows it unless the run
                ' was cancelled.
                objInstall.CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = CType(THROBBER_RUN_BACKGROUND_PLEASE_WAIT, String), .StrValue = ex.Message})
            End Try

        End Sub

#End Region

#Region " CompletionWizardPage1_PageChanging "

        ''' <summary>
        ''' definir si se desea actualizar la instalación de la licencia
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub XtraWizard1_SelectedPageChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraWizard.WizardPageChangingEventArgs) Handles WizardControl1.SelectedPageChanging

            Try

                ' Pages(2) is the third page in collection order. Moving to it after a failed or
                ' unfinished verification asks for confirmation, and answering No keeps the
                ' current page.
                If e.Page.Equals(WizardControl1.Pages(2)) AndAlso Not Me.VerifyResult Then

                    If MessageBox.Show("Se produjo un error con la actualización de uno de los Requerimientos de la Aplicación, por favor despliegue la barra de estado (durante la liberación de las dependencias) para que le sea extendido el error producido por ahora NO se puede continuar con la instalación de la Aplicación, segúro de continuar", "Instalación de Licencia", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                End If
            Catch ex As System.Exception

            End Try

        End Sub

#End Region

#Region " Metodos Generales "

        ''' <summary>
        ''' A copy of a CLS_Process step table under the field names this wizard's grids and
        ''' callbacks read (CurrentStep, StepDescription, Status, ProgressAmount, Message).
        ''' </summary>
        Private Shared Function ShownSteps(ByVal Steps As DataTable) As DataTable
            ' Works on a copy, so the default table from CLS_Process keeps its own column names.
            ' For example, the Tarea column becomes CurrentStep.
            Dim Shown As DataTable = Steps.Copy()
            Shown.Columns(CLS_Process.ColumnNames.Tarea).ColumnName = "CurrentStep"
            Shown.Columns(CLS_Process.ColumnNames.Proceso).ColumnName = "StepDescription"
            Shown.Columns(CLS_Process.ColumnNames.Estatus).ColumnName = "Status"
            Shown.Columns(CLS_Process.ColumnNames.Mensaje).ColumnName = "Message"
            ' Only tables that have a Valor column get a ProgressAmount column. Without it, the
            ' update callback's ProgressAmount write has no target column.
            If Shown.Columns.Contains("Valor") Then Shown.Columns("Valor").ColumnName = "ProgressAmount"
            Return Shown
        End Function

        ''' <summary>
        ''' Turns the status of each update step into wizard navigation. It is called from the
        ''' callback after the step's grid row has been updated.
        ''' </summary>
        Private Sub ActualizarEstadoRegla(ByVal oProcess As StatusStep)

            Select Case oProcess.Status
                Case CLS_Process.StatusStepType._Completed

                    ' Only the DeleteZip step reaching 100 counts as success. Completion of any
                    ' earlier step changes nothing here.
                    If oProcess.CurrentStep = CLS_Process.StepTypeUpdate.DeleteZip AndAlso oProcess.ProgressAmount = 100 Then

                        CType(CompletionWizardPage1, BaseWizardPage).AllowNext = True
                        CType(CompletionWizardPage1, BaseWizardPage).AllowCancel = False
                        Result = True

                        WizardControl1.SelectedPage = WizardPage1

                    End If

                Case CLS_Process.StatusStepType._Error

                    ' Errors are sent back through the callback rather than shown here, so the
                    ' THROBBER_RUN handler decides about the message box and the page change.
                    objInstall.CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = CType(THROBBER_RUN_BACKGROUND_PLEASE_WAIT, String), .MssgGral = oProcess.Message})

            End Select

            If CancelProcess Then

                ' After a cancel, this jumps to WizardPage1 when the step is not DownloadSatellite
                ' or has reached 100, and either the download failed or the message contains
                ' CANCELAR_PROCESO. For example, DownloadSatellite at 100 with Result False jumps,
                ' while DownloadSatellite at 40 does not.
                If (oProcess.CurrentStep <> CLS_Process.StepTypeUpdate.DownloadSatellite OrElse
                   oProcess.ProgressAmount = 100) AndAlso
                   ((Not Result AndAlso oProcess.CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite) OrElse
                   (Not String.IsNullOrEmpty(oProcess.Message) AndAlso oProcess.Message.Contains(CANCELAR_PROCESO))) Then
                    CType(WizardPage1, BaseWizardPage).AllowNext = True
                    WizardControl1.SelectedPage = WizardPage1
                End If

            End If

        End Sub

        ''' <summary>
        ''' Handles the CheckedChanged event of the CheckEdit1 control.
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        Private Sub XtraCheckEdit1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckEdit1.CheckedChanged
            Try
                ' The checkbox is the user's override. WizardPage4's commit later reads doBackup
                ' to decide on the size question and the update step list.
                objInstall.doBackup = CheckEdit1.Checked
            Catch ex As Exception
                MessageBox.Show(String.Format("Actualización de la Licencia." & Environment.NewLine & "{0}", ex.Message), "Instalación de Licencia", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

#End Region

    End Class

End Namespace

' Runs a DevExpress wizard that checks prerequisites and then downloads and installs one version
' of a named satellite, using a single CLS_SatelliteInstaller instance. Load sets the captions,
' wires the installer's callback and picks a backup default. Committing the welcome page starts
' requirement verification on a worker thread, and committing the prerequisites page starts the
' download and install on another. Progress comes back through the callback's GralCallBack event,
' which updates rows of two step tables bound to grids and moves the wizard between pages. The
' flags _checked, Result, _BeginWizard and _AbortRequested carry state between these handlers.
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.DataAccess
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.CoreFoundation
Imports System.ComponentModel

Namespace Forms
    ''' <summary>
    ''' Form used to install or update satellites
    ''' </summary>
    Partial Public Class xCNC270010
        Inherits eBookGeneralRibbonForm

        'Variables
        Private _SatelliteName As String
        Private _SatelliteVersion As String
        Private _ProyectName As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
        ''' <summary>
        ''' When Cancel is pressed before the install has begun and this is True, the form in
        ''' NameForm is closed along with this one.
        ''' </summary>
        Private _EnableForm As Boolean
        Private _NameForm As Form
        Private _lstProjectInfo As New List(Of LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller.CLS_ProjectInfo)
        ''' <summary>
        ''' The one installer every handler shares: it holds the name, version and backup choice,
        ''' and its CallBack runs the worker threads and reports their progress back to this form.
        ''' </summary>
        Private _objSatelliteInstaller As New LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller
        Private _Autoconfigbusinessclass As LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller.CLS_ProjectInfo = New LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_SatelliteInstaller.CLS_ProjectInfo()
        ''' <summary>
        ''' Loading splash created in Load and hidden whenever a Completed or Cancel response
        ''' arrives.
        ''' </summary>
        Private _downloadForm As LORVAVEX.EVRERA.Controls.CTRL_LoadingSplash
        ''' <summary>
        ''' Copied from the installer's VerifyComplete after verification; while False, moving to
        ''' the wizard's third page asks the user to confirm.
        ''' </summary>
        Private _checked As Boolean = False
        Public Installdependence As Boolean = False
        Private _proc As Classes.CLS_Process
        Private _LogFile As String
        ''' <summary>
        ''' Becomes True when the installer reports installComplete or when the DeleteZip step
        ''' reaches 100; the process page's validation reads it to pick the completion text.
        ''' </summary>
        Public Result As Boolean = False
        ''' <summary>
        ''' Set once the prerequisites page is committed; from then on Cancel asks for confirmation
        ''' and aborts the work instead of closing the form.
        ''' </summary>
        Private _BeginWizard As Boolean = False
        ''' <summary>
        ''' Set when the user confirms cancelling a running install; it changes how later progress
        ''' and Completed responses move the wizard.
        ''' </summary>
        Private _AbortRequested As Boolean = False
        ''' <summary>
        ''' Rows of both step tables are found by the step-number column named in the resources, so
        ''' the callback handler depends on that column being present.
        ''' </summary>
        Private _defaultStepsVerificationDT As DataTable
        Private _defaultStepsDT As DataTable
        Private _isInstall As Boolean = False
        ''' <summary>
        ''' Passed to the installer and to FillDefaultSteps, and it also suppresses the large-backup
        ''' prompt; it has to be set before the prerequisites page is committed.
        ''' </summary>
        Private _OnlyUpdateDlls As Boolean = False

        'Properties
        ''' <summary>
        ''' Get or set Satellite Name to install
        ''' </summary>
        Public Property SatelliteName() As String
            Get
                Return _SatelliteName
            End Get
            Set(ByVal value As String)
                _SatelliteName = value
            End Set
        End Property

        ''' <summary>
        ''' Get or set Satellite Version to install
        ''' </summary>
        Public Property SatelliteVersion() As String
            Get
                Return _SatelliteVersion
            End Get
            Set(ByVal value As String)
                _SatelliteVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Get or set proyect identifier
        ''' </summary>
        Public Property ProyectName() As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
            Get
                Return _ProyectName
            End Get
            Set(ByVal value As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)
                _ProyectName = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean property to enable (true)  or disable (false) the controls of the Form
        ''' </summary>
        Public Property EnableForm() As Boolean
            Get
                Return _EnableForm
            End Get
            Set(ByVal value As Boolean)
                _EnableForm = value
            End Set
        End Property

        ''' <summary>
        ''' Winfrom control, used to find , enable or disable controls in case of the requirements are needed
        ''' </summary>
        Public Property NameForm() As Form
            Get
                Return _NameForm
            End Get
            Set(ByVal value As Form)
                _NameForm = value
            End Set
        End Property

        Public Property OnlyUpdateDlls() As Boolean
            Get
                Return _OnlyUpdateDlls
            End Get
            Set(ByVal value As Boolean)
                _OnlyUpdateDlls = value
            End Set
        End Property


        'Public Methods
        Public Sub VerificationRequirement()
            ' Runs on a worker thread started through CallBack.RunMethod. It copies name and
            ' version into the installer, runs the verification, and stores VerifyComplete in
            ' _checked. Errors are reported in a message box and are not passed on.
            Try
                _objSatelliteInstaller.SatelliteName = SatelliteName
                _objSatelliteInstaller.SatelliteVersion = SatelliteVersion

                ' Per-step verification results arrive meanwhile through GralCallBack as
                ' StatusVerifyStep objects.
                _objSatelliteInstaller.VerifyRequirementstInstall()
                Dim var = _objSatelliteInstaller.VerifyComplete
                _checked = var

            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.VerifyRequirementst, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        'Private Methods
        ''' <summary>
        ''' Download a specific version of the Satellite selected
        ''' </summary>
        Private Sub PerformDownload()
            ' Runs on the worker thread started when the prerequisites page is committed. It works
            ' out the paths for this satellite and version, publishes them on the shared
            ' CLS_Process.PathFiles, makes sure the log folder exists, configures the installer,
            ' and runs the install.
            Try

                Dim objPathFiles As New Classes.CLS_SatelliteInstaller.CLS_Processes.CLS_PathFiles(SatelliteName, String.Empty, SatelliteVersion)
                ' PathFiles is reached through the class, so these paths are shared with any other
                ' code that uses CLS_Process.
                Classes.CLS_Process.PathFiles.MainPath = objPathFiles.MainPath
                Classes.CLS_Process.PathFiles.DownloadFullFolderName = objPathFiles.DownloadFullFolderName
                Classes.CLS_Process.PathFiles.DownloadFullFileName = objPathFiles.DownloadFullFileName

                ' The folder of the log file (Path.Combine's, with the platform's separator). For
                ' example, "C:\a\b\log.txt" gives "C:\a\b".
                If Not IO.Directory.Exists(IO.Path.GetDirectoryName(objPathFiles.LogFullFileName)) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(objPathFiles.LogFullFileName))
                End If

                ' Kept so the process page's validation can append the log's contents to the
                ' completion text.
                _LogFile = objPathFiles.LogFullFileName

                ' These options configure the installer ahead of NewInstallSatellites.
                _objSatelliteInstaller.KeepDownloadedFile = False
                _objSatelliteInstaller.isInstallProcess = True
                _objSatelliteInstaller.OnlyUpdateDlls = OnlyUpdateDlls

                Dim sat As New Classes.CLS_SatelliteInstaller.CLS_ProductInfo()

                sat.Name = SatelliteName
                sat.NewVersion = SatelliteVersion
                ' Step progress during the install is reported through CallBack; once the call
                ' returns, installComplete gives the outcome.
                _objSatelliteInstaller.NewInstallSatellites(sat)

                Result = _objSatelliteInstaller.installComplete
            Catch ex As Exception
                ' A failure is reported as a Completed response carrying the message, so the
                ' Completed branch of the callback handler displays it and moves to the completion
                ' page, unless an abort was requested.
                _objSatelliteInstaller.CallBack.FireEvent(
                       New CLS_BackgroundResponseInfo _
                       With {
                       .StepCustom = CLS_BackgroundResponseInfo.StepType.Completed,
                       .MssgGral = ex.Message
                       })
            End Try
        End Sub

        Private Function CheckStep(ByVal STEP_Started As CLS_Process.StepType) As Boolean
            Try

                Return True

            Catch ex As Exception
            End Try
        End Function

        ''' <summary>
        ''' Maps an install step to the number stored in the process table's step column:
        ''' UnzipSatellite 3, MoveFiles 4, BackupDB 5, CHK 6, DeleteZip 7. Any other step uses its
        ''' own enum value. For example, an UnzipSatellite status gives 3, so the filter becomes
        ''' "&lt;column&gt; = 3".
        ''' </summary>
        Private Function getCurrentStepEnumIndex(ByVal status As CLS_SatelliteInstaller.StatusStep) As Integer
            Select Case status.CurrentStep
                Case CLS_Process.StepTypeUpdate.UnzipSatellite
                    Return 3
                Case CLS_Process.StepTypeUpdate.MoveFiles
                    Return 4
                Case CLS_Process.StepTypeUpdate.BackupDB
                    Return 5
                Case CLS_Process.StepTypeUpdate.CHK
                    Return 6
                Case CLS_Process.StepTypeUpdate.DeleteZip
                    Return 7
            End Select
            Return CInt(status.CurrentStep)
        End Function

        ''' <summary>
        ''' Called after each install progress update. A Completed status ends the wizard
        ''' successfully only when it belongs to DeleteZip at 100 percent; Completed results for
        ''' earlier steps change nothing here. An Error status is passed on as a Completed response
        ''' carrying its message.
        ''' </summary>
        Private Sub ExecuteStatusAction(ByVal e As CLS_SatelliteInstaller.StatusStep)
            Select Case e.Status
                Case CLS_Process.StatusStepType._Completed
                    If e.CurrentStep = CLS_Process.StepTypeUpdate.DeleteZip AndAlso e.ProgressAmount = 100 Then
                        Me.wzpProcess.AllowNext = True
                        Me.wzpProcess.AllowCancel = False
                        Result = True
                        Me.wzd.SelectedPage = Me.wzpComplete
                    End If
                    Exit Select
                Case CLS_Process.StatusStepType._Error
                    _objSatelliteInstaller.CallBack.FireEvent(
                          New CLS_BackgroundResponseInfo _
                          With {
                          .StepCustom = CLS_BackgroundResponseInfo.StepType.Completed,
                          .MssgGral = e.Message
                          })
                    Exit Select
            End Select

            ' After an abort, updates for the download step are ignored until it reaches 100.
            ' AndAlso binds tighter than OrElse, so the inner test means (not Result and download
            ' step) or (message contains DOWNLOAD_COMPLETE). For example, a download step at 100
            ' with Result False jumps to the completion page.
            If _AbortRequested Then
                If e.CurrentStep <> CLS_Process.StepTypeUpdate.DownloadSatellite OrElse e.ProgressAmount = 100 Then
                    If Not Result AndAlso e.CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite OrElse (Not String.IsNullOrEmpty(e.Message) AndAlso e.Message.Contains(My.Resources.Strings_Sources.DOWNLOAD_COMPLETE)) Then
                        Me.wzpProcess.AllowNext = True
                        Me.wzd.SelectedPage = Me.wzpComplete
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' The captions are formatted first, so a missing name or version still leaves them set.
        ''' The exception that follows skips the rest of the setup, including the callback wiring
        ''' and the backup default, and is shown in a message box.
        ''' </summary>
        Private Sub xEUC120010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Try
                Me.Text = String.Format(My.Resources.bakapage, My.Resources.installerupdate, SatelliteName, SatelliteVersion)
                wzd.Text = wzd.Text.Replace(My.Resources.lblCap_install, String.Format(My.Resources.install_paginfo, SatelliteName, SatelliteVersion))
                FormNameBarStaticItem.Caption = Name
                wzd.NextText = My.Resources.NextText
                wzpProcess.Text = String.Format(wzpProcess.Text, SatelliteName)
                lblCompleteWizardInfo.Text = String.Format(lblCompleteWizardInfo.Text, SatelliteName, SatelliteVersion)
                If String.IsNullOrEmpty(SatelliteName) OrElse String.IsNullOrEmpty(SatelliteVersion) Then
                    Throw New Exception(My.Resources.Strings_Sources.SPECIFY_SATELLITE)
                End If

                ' The callback must exist before any RunMethod call, and every progress report
                ' reaches the form only through this handler.
                _objSatelliteInstaller.CallBack = New CLS_BackgroundCallBack
                AddHandler _objSatelliteInstaller.CallBack.GralCallBack, AddressOf DownloadBackgroundWorker_GralCallBack
                _downloadForm = New LORVAVEX.EVRERA.Controls.CTRL_LoadingSplash(Me, LORVAVEX.EVRERA.Controls.CTRL_LoadingSplash.eLoadingType.Normal, DevExpress.Utils.HorzAlignment.Default)

                ' The shared image collection is set before the verification step table is built
                ' and bound to its grid.
                CLS_Process.StatusImageCollection = imgStatus
                _defaultStepsVerificationDT = CLS_Process.FillDefaultStepsVerify()
                Me.gvsistarget.DataSource = _defaultStepsVerificationDT

                ' Backup default from the client configuration: Never turns it off, Always turns
                ' it on, and Daily turns it on unless the project database was last backed up
                ' today. A Nothing config leaves both values unchanged. Setting Checked also
                ' raises CheckedChanged, which writes the same value to the installer.
                Dim config As CLS_WelraviaConfigurationInfo = (New CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration()).GetConfig()
                If config IsNot Nothing Then
                    Select Case config.BackupFrecuency
                        Case CLS_WelraviaConfigurationInfo.backupsFrecuency.Never
                            DoBackup.Checked = False
                            _objSatelliteInstaller.doBackup = False
                        Case CLS_WelraviaConfigurationInfo.backupsFrecuency.Always
                            DoBackup.Checked = True
                            _objSatelliteInstaller.doBackup = True
                        Case CLS_WelraviaConfigurationInfo.backupsFrecuency.Daily
                            Dim lic As New CLS_LicenseServiceProxy
                            lic.LicenseServiceActive()
                            ' .Date drops the time, so only the day is compared: a backup earlier
                            ' today gives 0 and no new backup, and one yesterday gives a backup.
                            Dim dtlb As DateTime = EVRERA.DataAccess.SqlHelper.VerifyLastBackup(lic.GetProject(CInt(EVRERA.[GLOBAL].CONFIG.ProjectCode)).EbookDatabase).Date
                            If dtlb.CompareTo(Date.Now.Date) = 0 Then
                                DoBackup.Checked = False
                                _objSatelliteInstaller.doBackup = False
                            Else
                                DoBackup.Checked = True
                                _objSatelliteInstaller.doBackup = True
                            End If
                    End Select
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.MainForm, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Runs when the welcome page is committed. It disables Back on the prerequisites page,
        ''' hands the project info to the installer, and starts verification on a worker thread. If
        ''' this fails, Cancel is enabled on the welcome page so the user can leave.
        ''' </summary>
        Private Sub xEUC120010_Init(ByVal sender As Object, ByVal e As EventArgs) Handles wzpWelcome.PageCommit
            Try
                wzd.NextText = My.Resources.NextText
                wzd.FinishText = My.Resources.NextComplete
                Me.wzprerrequirements.AllowBack = False
                _objSatelliteInstaller.ProyectINFOInstall = ProyectName
                _objSatelliteInstaller.CallBack.RunMethod(New System.Threading.Thread(Sub() VerificationRequirement()))

            Catch ex As Exception
                wzpWelcome.AllowCancel = True
                MessageBox.Show(String.Format(My.Resources.wzd_Init, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub wzpDataInfo_Init(ByVal sender As Object, ByVal e As EventArgs) Handles wzpComplete.PageCommit
        End Sub

        ''' <summary>
        ''' e.Cancel is always set, so the wizard never cancels on its own and this handler decides.
        ''' Before the install begins, the form closes, along with NameForm when EnableForm is set.
        ''' Once it has begun, a confirmed cancel only flags the abort and stops the callback's
        ''' work; the form stays open, and later responses lead to the completion page.
        ''' </summary>
        Private Sub wzd_CancelClick(sender As Object, e As CancelEventArgs) Handles wzd.CancelClick
            Try

                e.Cancel = True
                If _BeginWizard Then
                    'Se pide confirmacion del usuario solo si el formulario ya ha comenzado a actualizar
                    If MessageBox.Show(My.Resources.BeginWizard, My.Resources.Strings_Sources.AlertQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                        _AbortRequested = True
                        Me.wzpProcess.AllowCancel = False
                        _objSatelliteInstaller.CallBack.Abort()
                    End If
                    Return
                ElseIf EnableForm AndAlso NameForm IsNot Nothing Then
                    NameForm.Close()
                End If

                Me.Close()

            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.ActiveMenu, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub xEUC120010_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            Try

                Dim currrntProcess As New System.Diagnostics.Process()
                ' The process name compared is the updater's when the satellite is the Config one,
                ' and otherwise the satellite name itself.
                Dim installerUpdate As String = IIf(SatelliteName = My.Resources.Config, My.Resources.updater, SatelliteName)

                Dim p As Object() = System.Diagnostics.Process.GetProcesses()

                For procesInd As Integer = 0 To p.Length - 1
                    If p(procesInd).ProcessName = installerUpdate Then
                    End If
                Next

            Catch ex As Exception
                Console.WriteLine(String.Format(My.Resources.FormClose, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Starts verification again only when no thread has been run or the previous one has
        ''' finished, so this button never starts a second verification while one is still running.
        ''' </summary>
        Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
            Try
                If IsNothing(_objSatelliteInstaller.CallBack.ThreadToRun) OrElse Not _objSatelliteInstaller.CallBack.ThreadToRun.IsAlive Then
                    _objSatelliteInstaller.CallBack.RunMethod(New System.Threading.Thread(Sub() VerificationRequirement()))
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.BeginWizard2, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        ''' <summary>
        ''' Runs when the prerequisites page is committed. It offers to skip a backup whose reported
        ''' size is 5.0 or more, unless only DLLs are being updated. Answering No turns the backup
        ''' off for this run without changing the checkbox. It then builds the step list for the
        ''' chosen options and starts the install thread.
        ''' </summary>
        Private Sub wflExtractCRE_Init(ByVal sender As Object, ByVal e As EventArgs) Handles wzprerrequirements.PageCommit
            Try

                If _objSatelliteInstaller.doBackup AndAlso Not OnlyUpdateDlls AndAlso _objSatelliteInstaller.backupSize >= 5.0 Then
                    If MessageBox.Show(String.Format(My.Resources.BackupAlert, _objSatelliteInstaller.backupSize), My.Resources.Strings_Sources.Notify, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                        _objSatelliteInstaller.doBackup = False
                    End If
                End If

                _BeginWizard = True
                Me.wzd.NextText = My.Resources.buttonStart
                ' The table must be filled before the thread starts, because progress responses
                ' are looked up in it.
                _defaultStepsDT = CLS_Process.FillDefaultSteps(OnlyUpdateDlls, _objSatelliteInstaller.doBackup)
                Me.gvsisprocess.DataSource = _defaultStepsDT
                ' Next stays off on the process page until a final completion or a cancel response
                ' re-enables it.
                Me.wzpProcess.AllowNext = False
                _objSatelliteInstaller.CallBack.RunMethod(New System.Threading.Thread(Sub() PerformDownload()))

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Pages(2) is the third page in designer order. If verification did not complete, the user
        ''' is asked before moving there, and answering No keeps the current page.
        ''' </summary>
        Private Sub wizard_SelectedPageChanging(ByVal sender As Object, ByVal e As WizardPageChangingEventArgs) Handles wzd.SelectedPageChanging
            Try
                If CType(e.Page, Object).Equals(wzd.Pages(2)) AndAlso Not _checked Then
                    If MessageBox.Show(My.Resources.IsInstall, My.Resources.Strings_Sources.Notify, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                    End If
                End If

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Builds the completion text once the process page is left. Without success, the message
        ''' depends on whether the user aborted. If a log file was written, its lines are appended.
        ''' When PerformDownload never set _LogFile, File.Exists returns False for the empty path
        ''' and nothing is added.
        ''' </summary>
        Private Sub wzd_Validating(ByVal sender As Object, ByVal e As WizardPageValidatingEventArgs) Handles wzpProcess.PageValidating
            Try
                wzpProcess.AllowCancel = False
                If Not Result Then
                    Dim msg As String = String.Empty
                    If _AbortRequested Then
                        msg = My.Resources.CompletedError
                    Else
                        msg = My.Resources.CancelledError
                    End If
                    lblCompleteWizardInfo.Text = String.Format(msg, SatelliteName)
                End If

                If IO.File.Exists(_LogFile) Then
                    ' The ErroLog format receives the current text, a newline, and the log's lines
                    ' joined by newlines.
                    lblCompleteWizardInfo.Text = String.Format(My.Resources.ErroLog, lblCompleteWizardInfo.Text, vbNewLine, String.Join(vbNewLine, IO.File.ReadAllLines(_LogFile)))
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Receives every response from the installer's callback and dispatches on StepCustom.
        ''' Install progress updates the process table, verification progress updates the
        ''' verification table, and Completed and Cancel release the splash and move the wizard on.
        ''' </summary>
        Private Sub DownloadBackgroundWorker_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
            Dim statusStep As CLS_SatelliteInstaller.StatusStep
            Dim statusVS As CLS_SatelliteInstaller.StatusVerifyStep
            Dim drVS As DataRow
            Dim drows As DataRow()
            Dim filterStr As String
            Dim ind As Integer

            Try
                ' StepCustom is text: this form posts its steps by number, the installer's processes
                ' by name (VERIFY_REQUIREMENTS_INSTALL, STEP_CUSTOM.VerifyRequirementstInstall).
                Select Case e.Response.StepCustom
                    Case CStr(CLS_BackgroundResponseInfo.StepType.Start)
                        ' bEnableEvents is cleared when a run starts and set again by the
                        ' Completed and Cancel branches.
                        bEnableEvents = False
                        Exit Select
                    ' Install progress: the StatusStep's step is mapped to its row number, then
                    ' the status image is always updated, the progress only when it is not
                    ' negative, and the message only when it is not Nothing. ExecuteStatusAction
                    ' runs even if no row matched.
                    Case CStr(CLS_BackgroundResponseInfo.StepType.CheckDownload), VERIFY_REQUIREMENTS_INSTALL
                        If e.Response.Obj Is Nothing Then
                            Exit Select
                        End If
                        statusStep = TryCast(e.Response.Obj, CLS_SatelliteInstaller.StatusStep)
                        If statusStep Is Nothing Then
                            Exit Select
                        End If
                        filterStr = String.Empty
                        ind = getCurrentStepEnumIndex(statusStep)
                        filterStr = String.Format("{0} = {1}", My.Resources.StepTypeColumnName, ind)
                        drows = _defaultStepsDT.Select(filterStr)
                        If drows IsNot Nothing AndAlso drows.Count() > 0 Then
                            drVS = drows(0)
                            drVS.BeginEdit()
                            drVS(My.Resources.LStatus) = CLS_Process.GetImageFromCollection(statusStep.Status)
                            If statusStep.ProgressAmount >= 0 Then
                                drVS(My.Resources.progress) = statusStep.ProgressAmount
                            End If
                            If statusStep.Message IsNot Nothing Then
                                drVS(My.Resources.LMessage) = statusStep.Message
                            End If
                            drVS.EndEdit()
                        End If
                        ExecuteStatusAction(statusStep)
                        Exit Select
                    ' Verification progress: rows are matched by the raw integer of CurrentStep,
                    ' with no mapping as there is for install steps.
                    Case CStr(CLS_BackgroundResponseInfo.StepType.CheckVerify), STEP_CUSTOM.VerifyRequirementstInstall
                        statusVS = TryCast(e.Response.Obj, CLS_SatelliteInstaller.StatusVerifyStep)
                        If statusVS Is Nothing Then
                            Exit Select
                        End If
                        Dim drows1 As DataRow()

                        filterStr = String.Empty
                        filterStr = String.Format("{0} = {1}", My.Resources.StepTypeColumnName, CInt(statusVS.CurrentStep))
                        drows1 = _defaultStepsVerificationDT.[Select](filterStr)
                        If drows1 IsNot Nothing AndAlso drows1.Count() > 0 Then
                            Dim drowVerify As DataRow = DirectCast(drows1(0), DataRow)
                            drowVerify.BeginEdit()
                            drowVerify(My.Resources.LStatus) = CLS_Process.GetImageFromCollection(statusVS.Status)
                            drowVerify(My.Resources.LMessage) = statusVS.Message.Trim()
                            drowVerify.EndEdit()
                        End If

                        ' Only the Dependence step controls Next. An error offers to install the
                        ' dependency, which hides this form and passes it to InstallDependency, or
                        ' else closes the form after a notice. Any other result enables Next, and
                        ' Completed goes straight to the process page. Every other verify step
                        ' keeps Next disabled.
                        If statusVS.CurrentStep = CLS_Process.VerifySteps.Dependence Then
                            If statusVS.Status = CLS_Process.StatusStepType._Error Then
                                Me.wzprerrequirements.AllowNext = False
                                If MessageBox.Show(statusVS.Message, My.Resources.Install_Dependencies, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.OK Then
                                    Dim proc As CLS_SatelliteInstaller.CLS_Processes = New CLS_SatelliteInstaller.CLS_Processes()
                                    Me.Hide()
                                    proc.InstallDependency(ProyectName, statusVS.ProductName, Me, True)
                                Else
                                    MessageBox.Show(My.Resources.Necessary_install_depen, My.Resources.Install_Dependencies, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Me.Close()
                                End If
                            Else
                                Me.wzprerrequirements.AllowNext = True
                                If statusVS.Status = CLS_Process.StatusStepType._Completed Then
                                    Me.wzd.SelectedPage = Me.wzpProcess
                                End If
                            End If
                        Else
                            Me.wzprerrequirements.AllowNext = False
                        End If

                        Exit Select
                    ' Shows the final message and moves to the completion page, unless StrValue
                    ' carries the ConsoleWaitProcess marker for an external process still running,
                    ' or the user aborted. The splash is hidden in every case.
                    Case CStr(CLS_BackgroundResponseInfo.StepType.Completed)
                        bEnableEvents = True
                        'el es el caso que se abro un proceso externo, no se tuvo explicitamente un error concreto ya que el metodo callback recibe ese evento, pero la consola no ha acabado
                        If Not e.Response.StrValue.Contains(My.Resources.ConsoleWaitProcess) AndAlso Not _AbortRequested Then
                            MessageBox.Show(e.Response.MssgGral, My.Resources.Chk_Installer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.wzpProcess.AllowCancel = False
                            Me.wzd.SelectedPage = Me.wzpComplete
                        End If
                        _downloadForm.Hide()
                        Exit Select
                    ' Re-enables Next so the user can move on to the completion page after a
                    ' cancel.
                    Case CStr(CLS_BackgroundResponseInfo.StepType.Cancel)
                        bEnableEvents = True
                        Me.wzpProcess.AllowNext = True
                        _downloadForm.Hide()
                        Exit Select
                End Select

            Catch ex As Exception
                ' Exceptions from any branch end here as an error message box instead of leaving
                ' the event handler.
                MessageBox.Show(String.Format(My.Resources.EventCallback, ex.Message), My.Resources.Chk_Installer, MessageBoxButtons.OK, MessageBoxIcon.[Error])
            End Try
        End Sub

        Private Sub DoBackup_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DoBackup.CheckedChanged
            Try
                ' The checkbox only mirrors into the installer; the large-backup prompt on the
                ' prerequisites page can still turn the backup off afterwards.
                _objSatelliteInstaller.doBackup = DoBackup.Checked

            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.DoBackup, ex.Message), My.Resources.Strings_Sources.Notify, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End Sub

        Private Sub wzd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles wzd.Click
        End Sub
    End Class
End Namespace

' This form hosts a download user control, passes the project and license proxy through to it, and
' refreshes product tables for the project on a worker thread. The worker reports only through
' CLS_BackgroundCallBack events, which GralCallBack turns into loading-splash, data-reload and
' message actions on the form. The first activation wires the callback and splash and then starts
' a version refresh. The import button starts a full table update the same way. The bEnableEvents
' flag guards the handlers against re-entry while work runs, and closing asks for confirmation
' while rows are still marked.
Imports System.Threading
Imports DevExpress.XtraVerticalGrid.Rows
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_Enum
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BusinessLayer
Imports LORVAVEX.EVRERA.Controls
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraVerticalGrid
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports LORVAVEX.EVRERA.Resources
Imports LORVAVEX.EVRERA
Imports LORVAVEX.CELESTRAK.Classes
Imports System.ServiceModel
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports LORVAVEX.MINETRA.BusinessLayer
Imports LORVAVEX.MINETRA.BusinessLayer.CLS_BLProjects
Imports LORVAVEX.EVRERA.EntityObjects
Imports LORVAVEX.EVRERA.Resources.Getting
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_ApiServices
Imports LORVAVEX.MINETRA.EntityObjects

Namespace Forms
Partial Public Class xCNC100014
    Inherits eBookGeneralRibbonForm

#Region "Declaration Objects"

#Region "Properties"

    Private objCheckMarksSelection As GridCheckMarksSelection
    ''' <summary>
    ''' Created on first activation and shared by the worker thread, which fires events on it, and
    ''' by GralCallBack, which handles them.
    ''' </summary>
    Private objBackgroundCallBack As CLS_BackgroundCallBack
    ''' <summary>
    ''' Created on first activation and shown or hidden only from GralCallBack.
    ''' </summary>
    Private objCtrlLoading As CTRL_LoadingSplash
    Dim _project As CLS_ProjectInfo
    Private _IsAdministrator As Boolean

#End Region

#End Region

#Region "Methods"

    Public Sub New()
        ' Set before InitializeComponent; the value reaches the user control only on first
        ' activation, so later changes are not forwarded.
        IsAdministrator = True
        'Esta llamada es exigida por el diseñador.
        InitializeComponent()
        'Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

#End Region

#Region "Properties"

    Public Property Project As CLS_ProjectInfo
        Set(ByVal Value As CLS_ProjectInfo)
            _project = Value
            ' The setter also forwards the project to the user control; the getter reads only the
            ' field, so assigning through this property keeps both in step.
            Me.DownloadSatellitesXtraUserControl1.Project = Value
        End Set
        Get
            Return _project
        End Get
    End Property

    ''' <summary>
    ''' Holds no state of its own: reads and writes go straight to the user control.
    ''' </summary>
    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Set(ByVal Value As CLS_LicenseServiceProxy)
            Me.DownloadSatellitesXtraUserControl1.LicenseServiceProxy = Value
        End Set
        Get
            Return Me.DownloadSatellitesXtraUserControl1.LicenseServiceProxy
        End Get
    End Property

    Public Property IsAdministrator As Boolean
        Get
            Return _IsAdministrator
        End Get
        Set(value As Boolean)
            _IsAdministrator = value
        End Set
    End Property

#End Region

#Region "Event Form"

    ''' <summary>
    ''' Handles Activated, which fires each time the form regains focus; clearing bStart first makes
    ''' the setup run only once.
    ''' </summary>
    Private Sub Ev_RibbonForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Try
                    Me.Text = My.Resources.Resources.UpdateGnssInformationTitle
                    FormNameBarStaticItem.Caption = Me.Name
                    UserNameBarStaticItem.Caption = String.Empty

                    'BackGroundWorker
                    objBackgroundCallBack = New CLS_BackgroundCallBack
                    ' Attached before any thread starts, so the worker's first FireEvent already
                    ' reaches GralCallBack.
                    AddHandler objBackgroundCallBack.GralCallBack, AddressOf GralCallBack

                    'Procesos 
                    Me.DownloadSatellitesXtraUserControl1.GetSetTimerEvent()
                    Me.DownloadSatellitesXtraUserControl1.IsAdministrator = Me.IsAdministrator

                    'Control de Espera
                    objCtrlLoading = New CTRL_LoadingSplash(DirectCast(Me, Control), CTRL_LoadingSplash.eLoadingType.WaitingProcess, DevExpress.Utils.HorzAlignment.Default)

                    'Proceso que retorna la informacion de Acceso a Datos
                    Dim objThread As New Thread(Sub() GetSatellites(Project, False))
                    ' Passing False selects the version-only refresh. The thread starts before the
                    ' null check below, so a missing project is reported by GetSatellites as
                    ' incomplete parameters.
                    objBackgroundCallBack.RunMethod(objThread)

                    ' Return inside Try still runs Finally, so the cursor and the flag are
                    ' restored.
                    If Project Is Nothing Then Return

                    ' For example, a configuration named Site A turns the title into the resource
                    ' title followed by " - Site A".
                    Me.Text = String.Concat(Me.Text, String.Format(" - {0}", Project.ConfigurationName))

                Catch ex As Exception
                    Dim Mssg As String = String.Format("Error en la Carga del Formulario - {0}. xCNC100014.(331)", ex.Message)
                    CLS_EventLog.WriteToEventLog(Mssg, , EventLogEntryType.Error)
                    MessageBox.Show(Mssg)
                Finally
                    SetProgramMessage(String.Empty)
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the products dialog modally. It then calls GetSatellitesGrid late-bound on the owning
    ''' form; owners without that method raise an error that the inner Catch swallows.
    ''' </summary>
    Private Sub Ev_ItemRibbonClick_AccessData(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Btn_DownloadSatellites.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Using Frm As New xProducts
                    Frm.WelraviaMainForm = FindForm()
                    Frm.ShowDialog(FindForm())
                    Dim frmParent As Object = FindForm()
                    Try
                        frmParent.GetSatellitesGrid()
                    Catch
                        'No tiene Grilla
                    End Try
                End Using
            Catch ex As Exception
                MessageBox.Show(String.Format("Error en envento Click Acceso a Datos - {0}.", ex.Message))
            Finally
                SetProgramMessage(String.Empty)
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passing True selects the full UpdateTableProducts path. The flag is not cleared here;
    ''' GralCallBack clears it when the worker's first event arrives.
    ''' </summary>
    Private Sub Ev_ItemRibbonClick_ImportStations(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnImportStations.ItemClick
        If bEnableEvents Then
            Me.Cursor = Cursors.WaitCursor
            Try
                'Proceso que retorna la informacion de Acceso a Datos
                Dim objThread As New Thread(Sub() GetSatellites(Project, True))
                objBackgroundCallBack.RunMethod(objThread)
            Catch ex As Exception
                MessageBox.Show(String.Format("Error en Envento Click Acceso a Datos - {0}.", ex.Message))
            End Try
        End If
    End Sub

    Private Sub Ev_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Counts the rows the user marked in the control's bound DataTable, where FSel equals
            ' 1.
            Dim drProjects() As DataRow = DirectCast(Me.DownloadSatellitesXtraUserControl1.DataBindRepository.DataSource, DataTable).Select("FSel= 1 ")

            If Not drProjects Is Nothing AndAlso drProjects.Length > 0 Then
                ' With three marked rows, the message reports 3 updates pending.
                Dim message As String = String.Format("Se encuentran {0} actualizaciones marcadas para procesar. ¿Estas seguro de cancelar todo el proceso?.", drProjects.Length, Names_Forms.xAlerts)

                ' Answering No cancels the close; Yes, or no marked rows, lets the form close.
                If MessageBox.Show(message, xChk_Net, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then e.Cancel = True
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Runs on the worker thread and touches no control itself. It fires EstablishingConnection
    ''' first, then either SuceessOperation or RequestCheckConection, and always FinishProcess last.
    ''' </summary>
    Private Sub GetSatellites(ByVal Project As CLS_ProjectInfo, ByVal UploadStatios As Boolean)

        Try

            objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.EstablishingConnection, .MssgGral = Mensajes_Advertencia.ConectionAPI, .MssgDet = Mensajes_Advertencia.CheckingAPI})

            If CLS_ProductsProcess.IsConectedToInternet() Then
                ' The project must exist, have a non-empty license serial and a positive Id; an Id
                ' of 0 yields the incomplete-parameters message.
                If Project IsNot Nothing AndAlso Not String.IsNullOrEmpty(Project.LicenseSerial) AndAlso Project.Id > 0 Then
                    If UploadStatios Then
                        ' When the update returns False, no success or error event is fired; only
                        ' FinishProcess follows, which hides the splash without a message.
                        If Classes.CLS_ProductsProcess.UpdateTableProducts(Project) Then objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.SuceessOperation})
                    Else
                        Dim success As Boolean = Classes.CLS_ProductsProcess.UpdateVersionsTableProducts(Project)
                        If success Then objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.SuceessOperation})
                    End If
                Else
                    'Parametros Incompletos
                    objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.RequestCheckConection, .MssgGral = Mensajes_Advertencia.IncompleteParametersCheckInstallParameter})
                End If
            Else
                'Sin Conexion a Internet
                objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.RequestCheckConection, .MssgGral = Mensajes_Advertencia.RequestCheckInternetConection})
            End If

        Catch ex As Exception
            ' Only the station-import path includes the exception text in the message shown to the
            ' user.
            If UploadStatios Then
                objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.RequestCheckConection, .MssgGral = String.Format(Mensajes_Advertencia.GetDataStationsFindUnexpectedaError, ex.Message)})
            Else
                objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.RequestCheckConection, .MssgGral = Mensajes_Advertencia.GetSatelliteFindUnexpectedaError})
            End If
        Finally
            ' Fired from Finally so the splash is hidden and the flag restored even after an
            ' exception.
            objBackgroundCallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = Mensajes_Advertencia.FinishProcess})
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the action by StepCustom; any step not listed here is ignored.
    ''' </summary>
    Private Sub GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)

        Try

            Select Case e.Response.StepCustom
                Case Mensajes_Advertencia.EstablishingConnection
                    ' Blocks the ribbon handlers while the worker is connecting.
                    Me.bEnableEvents = False
                    objCtrlLoading.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case Mensajes_Advertencia.SuceessOperation
                    ' Reloads the control's data so it shows the tables just updated.
                    Me.DownloadSatellitesXtraUserControl1.LoadData()
                Case Mensajes_Advertencia.RequestCheckConection
                    ' Re-enables events and hides the splash before the modal message, so the form
                    ' is not left locked behind it; FinishProcess then arrives and hides the
                    ' splash again.
                    Me.bEnableEvents = True
                    objCtrlLoading.Hide()
                    MessageBox.Show(e.Response.MssgGral, Names_Forms.xAlerts, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Mensajes_Advertencia.FinishProcess
                    ' The last event of every run, so it always restores the flag and the cursor.
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                    objCtrlLoading.Hide()
            End Select

        Catch ex As Exception
            MessageBox.Show(String.Format("Error en Respuesta del Los Procesos. - {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
End Namespace

' Installs or updates a satellite when one of its cards is double-clicked. The handler reads the
' focused row of lvwListaSatelites and chooses between a design-resource install and a
' serial-keyed install. It then opens the matching install dialog, and on success writes the new
' state back into the row and registers the satellite. The host sets Project, LicenseServiceProxy
' and IsAdministrator before cards are used, though a missing proxy is created when it is first
' needed. BlnIsValid is shared state that blocks a second double-click while one is running, and
' the handler's finally block reloads the data and releases it. Online satellites are handed to a
' background thread started by StartThreadGetSerials.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Controls

Namespace Controls
Partial Public Class DownloadSatellitesXtraUserControl
    Inherits XtraUserControl

#Region "Controles"


#End Region

#Region "Variables"

    ''' <summary>
    ''' Reentrancy guard: cleared at the start of a double-click and set back to True only in the
    ''' handler's finally block, so clicks that arrive meanwhile, for example during
    ''' Application.DoEvents or a modal dialog, are ignored.
    ''' </summary>
    Private BlnIsValid As Boolean = True
    ''' <summary>
    ''' Created anew on each StartThreadGetSerials call, and its GralCallBack event is wired to
    ''' QueueComplete before the thread is run.
    ''' </summary>
    Private ClsBackgroundCallBack As CLS_BackgroundCallBack
    Private CtrlLoadingSplash As CTRL_LoadingSplash
    Private _mProyect As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo

    ''' <summary>
    ''' May stay Nothing until a serial key has to be registered; the double-click handler then
    ''' creates it and calls LicenseServiceActive before using it.
    ''' </summary>
    Private _mLicenseServiceProxy As CLS_LicenseServiceProxy
    ''' <summary>
    ''' When True, the design-resource path skips the check that the installed resource revision
    ''' matches the assembly revision.
    ''' </summary>
    Private _mIsAdministrator As Boolean

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' Must be set before a card is handled; its Id is sent along when a serial key is registered.
    ''' </summary>
    Public Property Project() As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
        Get
            Return _mProyect
        End Get
        Set(ByVal value As CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)
            _mProyect = value
        End Set
    End Property

    Public Property LicenseServiceProxy() As CLS_LicenseServiceProxy
        Get
            Return _mLicenseServiceProxy
        End Get
        Set(ByVal value As CLS_LicenseServiceProxy)
            _mLicenseServiceProxy = value
        End Set
    End Property

    Public Property IsAdministrator() As Boolean
        Get
            Return _mIsAdministrator
        End Get
        Set(ByVal value As Boolean)
            _mIsAdministrator = value
        End Set
    End Property

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Row flags choose the path: layFieldIsOpen must be True or nothing happens, layFieldType True
    ''' leads to the design-resource install (xCNC280010), otherwise to the serial-key install
    ''' (xCNC270010). Every Return and Exit Sub still runs the finally block, so LoadData always
    ''' reloads the cards.
    ''' </summary>
    Private Sub ViewCardSatelitesDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LayoutView_prodotti_downl.DoubleClick

        If (Not BlnIsValid) Then Return
        BlnIsValid = False

        Dim blnIsInstalled As Boolean
        Dim enmResult As Boolean
        Dim strNameSatellite As String
        Dim strRevPdf As String
        Dim objRevPdf As Object
        Dim objSatelliteInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo
        Dim strRevAssembly As String

        Try
            If Project Is Nothing Then
                MessageBox.Show("Es necesario abrir un proyecto de CORECOP para el registro del satélite")
                Return
            End If

            ' A double-click that lands outside any card leaves no focused row.
            If lvwListaSatelites.GetFocusedRow() Is Nothing Then Return

            ''// Validación, instalación de satélite
            If (Not CBool(lvwListaSatelites.GetFocusedRowCellValue(layFieldIsOpen))) Then Return

            ' Design-resource path; it always ends with the Return below, so the serial-key code
            ' is not reached from here.
            If (CBool(lvwListaSatelites.GetFocusedRowCellValue(layFieldType))) Then

                If (Not IsAdministrator) Then
                    ' Version parsing throws on a blank or malformed cell, and the outer Catch
                    ' reports that as an install error. Example: Rev 1.2.0 and PdfRev 1.1.0
                    ' differ, so a non-administrator gets the message and nothing is installed.
                    Dim objRev As Version = New Version(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev)))
                    objRevPdf = New Version(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldPdfRev)))

                    If objRev <> objRevPdf Then
                        strNameSatellite = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1))
                        MessageBox.Show(String.Format("El satélite '{0}' ha detectado que no posee instaladas los recursos de '{1}', por favor solicitar a su administrador realizar la instalación.", strNameSatellite, "diseño"), "CoreCop", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                End If

                setToolTipWait(String.Format("Procesando satélite '{0}', espere un momento por favor...", lvwListaSatelites.GetFocusedRowCellValue(layFieldField1)))

                ' For "onLine" satellites the work moves to a background thread and blnIsInstalled
                ' keeps its default False, so the registration block below is skipped.
                If (lvwListaSatelites.GetFocusedRowCellValue(layFieldPhoto) = "onLine") Then
                    StartThreadGetSerials()
                Else
                    Dim objSatelliteBal As CLS_SatelliteBAL = New CLS_SatelliteBAL()

                    ''// Extrae Nombre de Satelite
                    strNameSatellite = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1))

                    ''// Satelite en Web Service
                    objSatelliteInfo = objSatelliteBal.GetSatellite(strNameSatellite)

                    ''// Obtiene Versión del Assembly
                    strRevAssembly = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev))

                    ''// Obtiene Versión del Assembly
                    strRevPdf = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldPdfRev))

                    ''// Compara otras versiones del satélite
                    enmResult = objSatelliteInfo IsNot Nothing AndAlso String.Equals(strRevAssembly, objSatelliteInfo.Version)

                    ' OnlyUpdateDlls is True only when the web service knows the satellite and its
                    ' version string equals the row's Rev exactly; an unknown satellite or any
                    ' textual difference, such as "1.0" against "1.0.0", asks for a full install.
                    Using objfrmAdd As xCNC280010 = New xCNC280010
                        objfrmAdd.ProyectInfo = Project
                        objfrmAdd.SatelliteName = strNameSatellite
                        objfrmAdd.SatelliteVersion = strRevAssembly
                        objfrmAdd.oldVersion = strRevPdf
                        objfrmAdd.OnlyUpdateDlls = enmResult
                        objfrmAdd.ShowDialog()
                        blnIsInstalled = objfrmAdd.Result
                    End Using
                End If

                If blnIsInstalled Then
                    ' Clearing layFieldType sends the next double-click on this card down the
                    ' serial-key path, and copying Rev into PdfRev makes the two revisions equal.
                    lvwListaSatelites.SetFocusedRowCellValue(layFieldType, (Not blnIsInstalled))
                    lvwListaSatelites.SetFocusedRowCellValue(layFieldState, [String].Empty)
                    lvwListaSatelites.SetFocusedRowCellValue(layFieldPdfRev, lvwListaSatelites.GetFocusedRowCellValue(layFieldRev))

                    Dim objsat As New CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL
                    objsat.RegisterSatellite(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1)), CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev)))
                End If
                Return

            End If

            Dim objSatelliteInfo1 As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo
            Dim serialKey As String
            Dim result As Boolean = True
            Dim response As Net.HttpStatusCode
            Dim _Key As String
            Dim blnInstallResult As Boolean

            serialKey = String.Empty

            ' A blank key means no serial is stored for this satellite yet, so one has to be asked
            ' for before installing.
            _Key = lvwListaSatelites.GetFocusedRowCellValue(layFieldSerialKeyID).ToString().Trim()
            strNameSatellite = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1))

            If String.IsNullOrEmpty(_Key) Then
                ' Because of AndAlso, response is only filled for the book satellite; for any
                ' other name it keeps its default value 0, so the InternalServerError check below
                ' cannot fire for it.
                If strNameSatellite.ToUpper.Equals("MINETRA BOOK") AndAlso Not IsValidateUrlBookStore(response) Then ' DATO QUEMADO REAL SI DEBE IR
                    MessageBox.Show("La tienda de Minetra no esta activa para la descargar de MINETRA Books", "CoreCop", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If response = Net.HttpStatusCode.InternalServerError Then
                    MessageBox.Show("La tienda de Minetra presenta error en URL de descarga de MINETRA Books, por favor comuniquese con Minetra.", "CoreCop", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Once a serial is asked for, the later install is never update-only, because the
                ' version checks below only ever set result to False.
                result = False
                Using frm As New xCNC250010 With {.LicenseServiceProxy = Me.LicenseServiceProxy, .Text = [String].Format("Satélite '{0}'", lvwListaSatelites.GetFocusedRowCellValue(layFieldField1))}
                    With frm
                        .InstructionsLabelControl.Text = "Ingrese de manera correcta el serial"
                        .ValidateSatelliteSerialKeyXtraUserControl1.ProgramCode = strNameSatellite
                        .ValidateSatelliteSerialKeyXtraUserControl1.ProductUrl = lvwListaSatelites.GetFocusedRowCellValue(layFieldOnline).ToString()
                        ' Cancelling the dialog aborts. Accepting while the control reports
                        ' invalid leaves serialKey empty, so the install still runs but no key is
                        ' registered.
                        If .ShowDialog(Me.FindForm) = DialogResult.OK Then
                            If .ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then
                                serialKey = .SerialKey
                            End If
                        Else
                            Exit Sub
                        End If
                    End With
                End Using
            End If

            Dim objSatelliteBal1 As CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL = New CoreFoundation.Chk_Net.BusinessLayer.CLS_SatelliteBAL()

            ''// Satelite en Web Service
            objSatelliteInfo1 = objSatelliteBal1.GetSatellite(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1)))

            ''// Valida si no posee instalado el satélite
            objSatelliteInfo1 = If(objSatelliteInfo1, New CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo())
            ' The If coalesce above means objSatelliteInfo1 is never Nothing here, so a satellite
            ' unknown to the service lands in this branch through its blank Version. result stays
            ' True only when a key already existed and the installed version is at least the
            ' row's: installed 2.1.0 with Rev 2.0.5 keeps True, installed 2.0.0 with Rev 2.1.0
            ' sets False.
            If Not objSatelliteInfo1 Is Nothing AndAlso String.IsNullOrWhiteSpace(objSatelliteInfo1.Version) Then
                result = False
            Else
                Dim enmOldVersion = New Version(objSatelliteInfo1?.Version)
                Dim enmNewVersion = New Version(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev)))

                If enmOldVersion < enmNewVersion Then
                    result = False
                End If
            End If

            ''// Mensaje Instalación del Satélite...                
            setToolTipWait(String.Format("Instalando Satélite '{0}' Espere un momento por favor...", strNameSatellite))
            ' Lets the tooltip repaint before the modal dialog opens; BlnIsValid keeps pending
            ' clicks from re-entering the handler.
            Application.DoEvents()

            Using objfrmAdd As xCNC270010 = New xCNC270010
                objfrmAdd.ProyectName = Project
                objfrmAdd.SatelliteName = strNameSatellite
                objfrmAdd.SatelliteVersion = CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev))
                objfrmAdd.OnlyUpdateDlls = result
                objfrmAdd.ShowDialog()
                blnInstallResult = objfrmAdd.Result
            End Using

            If (blnInstallResult) Then

                ' Marks the card open so later double-clicks pass the layFieldIsOpen check.
                lvwListaSatelites.SetFocusedRowCellValue(layFieldIsOpen, blnInstallResult)
                lvwListaSatelites.SetFocusedRowCellValue(layFieldState, [String].Empty)
                lvwListaSatelites.SetFocusedRowCellValue(layFieldPdfRev, lvwListaSatelites.GetFocusedRowCellValue(layFieldRev))

                objSatelliteBal1.RegisterSatellite(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1)), CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldRev)))

                If Not String.IsNullOrEmpty(serialKey) Then
                    ' The key is stored both through the license service, with the Project Id
                    ' checked at the start, and locally through the satellite BAL.
                    If LicenseServiceProxy Is Nothing Then
                        LicenseServiceProxy = New CLS_LicenseServiceProxy
                        LicenseServiceProxy.LicenseServiceActive()
                    End If
                    LicenseServiceProxy.RegisterSatelliteSerialKey(Project.Id, lvwListaSatelites.GetFocusedRowCellValue(layFieldField1), serialKey)
                    objSatelliteBal1.RegisterSatelliteSerialKey(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1), serialKey)
                End If

                Try
                    'Actualiza la tienda de descargas.
                    Dim Id As Integer = PROCNASA.GLOBAL.CONFIG.ProjectCode
                    Dim bConf As CLS_ConfigCorp = PROCNASA.GLOBAL.CONFIG_CORP

                    ' The value just taken from CONFIG_CORP is replaced at once: settings are
                    ' reread from "ConfigCorp" and only the four database fields are copied back
                    ' into the global configuration.
                    bConf = New CLS_ConfigCorp("ConfigCorp")
                    bConf.Read()

                    PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraDataBase = bConf.DbMinetraDataBase
                    PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraPassword = bConf.DbMinetraPassword
                    PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraServer = bConf.DbMinetraServer
                    PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraUser = bConf.DbMinetraUser

                    ' Without a configured server the store update is skipped. The dates come from
                    ' objSatelliteInfo1 as fetched before the install, so for a satellite unknown
                    ' to the service they are those of a fresh CLS_SatelliteInfo.
                    If Not String.IsNullOrWhiteSpace(PROCNASA.GLOBAL.CONFIG_CORP.DbMinetraServer) Then 'Actualiza en el Server de la web.
                        Dim bProductoSatelliteBal As New CLS_ProductoSatelliteBAL
                        Dim objtiendasatelite As CLS_ProductoSatelliteInfo
                        objtiendasatelite = bProductoSatelliteBal.GetEntityObjectByName(CStr(lvwListaSatelites.GetFocusedRowCellValue(layFieldField1)))
                        objtiendasatelite.InstallationDate = objSatelliteInfo1.CreationDate
                        objtiendasatelite.ExpirationDate = objSatelliteInfo1.ExpirationDate
                        bProductoSatelliteBal.SaveByNameDbMinetra(objtiendasatelite, Id)
                    End If
                Catch ex As Exception
                    ' Any failure in the store update is only written to the console; the install
                    ' still counts as done and the lines below still run.
                    Console.WriteLine("No se pudo actualizar la tienda de descargas.")
                End Try

                ' Serial keys are reloaded after the new key was registered, and then the card's
                ' status text is set.
                GetActualSerialKeys()
                lvwListaSatelites.SetFocusedRowCellValue(layFieldStatusText, "Instalado")

            End If

        Catch objException As Exception
            ' Version parse failures and exceptions from the BAL calls or dialogs end up here and
            ' are shown; the finally block still runs.
            MessageBox.Show(String.Format("Error al instalar el satélite: {0}", objException.Message))
            Return
        Finally
            ' Runs on every exit path, including the early Returns, the Exit Subs and the online
            ' branch as soon as StartThreadGetSerials returns.
            LoadData()
            setToolTipWait(String.Empty)
            Cursor = Cursors.Default
            BlnIsValid = True
        End Try

    End Sub

#End Region

#Region "Funciones"

    ''' <summary>
    ''' Starts GetLicenceSerials on a new thread through CLS_BackgroundCallBack, subscribing
    ''' QueueComplete to GralCallBack before RunMethod is called. A fresh callback object and
    ''' loading splash, tied to the host form, are created on each call.
    ''' </summary>
    Private Sub StartThreadGetSerials()
        Try
            ClsBackgroundCallBack = New CLS_BackgroundCallBack
            CtrlLoadingSplash = New CTRL_LoadingSplash(Me.FindForm, CTRL_LoadingSplash.eLoadingType.Waiting, DevExpress.Utils.HorzAlignment.Default)

            AddHandler ClsBackgroundCallBack.GralCallBack, AddressOf QueueComplete

            ClsBackgroundCallBack.RunMethod(New System.Threading.Thread(AddressOf GetLicenceSerials))
        Catch ex As Exception
            ' Any setup failure is rethrown with its message prefixed, and the double-click
            ' handler's Catch shows it to the user.
            Throw New Exception(String.Format("Error al obtener los seriales: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
End Namespace

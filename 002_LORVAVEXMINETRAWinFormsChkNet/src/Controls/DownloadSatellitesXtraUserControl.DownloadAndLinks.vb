Option Explicit On

Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Net

Imports Ionic.Zip

Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Helper
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_WebService.SOAP
Imports LORVAVEX.EVRERA.BusinessLayer.CLS_WebService
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls

Namespace Controls

Partial Public Class DownloadSatellitesXtraUserControl
    Inherits XtraUserControl

    ''' <summary>
    ''' Runs the control's background update and its grid links. EventHandlerUpdate runs through
    ''' _componentDownloader and reports with FireEvent steps BEGIN, PROGRESS, then COMPLETE or
    ''' ERROR, and always FINALLY. DownloadHandler turns these steps into cursor, splash and message
    ''' changes, and COMPLETE launches the detail program. A version text is fetched from
    ''' nfoversion, and when it is newer than the installed assembly, an archive from urldotnet is
    ''' downloaded, unzipped and merged into the startup folder. The link handlers and the
    ''' background run share _isLoading: True means nothing is running, and each handler clears it
    ''' while it works and restores it in Finally.
    ''' </summary>
    Private _isLoading As Boolean = True
    ''' <summary>
    ''' Given to the activation form in ActivateLink_Click, where it replaces the grid URL set in
    ''' that form's initializer.
    ''' </summary>
    Private _productUrl As String
    ''' <summary>
    ''' Address of the archive that EventHandlerUpdate downloads when the remote version is newer.
    ''' </summary>
    Private urldotnet As String
    ''' <summary>
    ''' Address of the text file whose first line _verifyDotNET reads as the remote version.
    ''' </summary>
    Private nfoversion As String
    ''' <summary>
    ''' EventHandlerUpdate and _verifyDotNET post every progress step through this with FireEvent.
    ''' </summary>
    Private _componentDownloader As CLS_BackgroundCallBack
    ''' <summary>
    ''' Splash shown on BEGIN, updated on PROGRESS, and hidden on ERROR and FINALLY.
    ''' </summary>
    Private _loadingEl As CTRL_LoadingSplash


#Region "Methods"
    ''' <summary>
    ''' Select Case ignores StepCustom values it does not list, and a failure while updating the UI
    ''' shows the unexpected-error message.
    ''' </summary>
    Private Sub DownloadHandler(ByVal sender As Object,
                                ByVal resp As CLS_BackgroundResponse)
        Try
            Select Case resp.Response.StepCustom
                Case "BEGIN"
                    ' Clearing the flag blocks the three link handlers until ERROR or FINALLY sets
                    ' it back.
                    _isLoading = False
                    Me.Cursor = Cursors.WaitCursor
                    _loadingEl.Show()
                Case "PROGRESS"
                    _loadingEl.SetCaption(resp.Response.MssgGral)
                    _loadingEl.SetDescription(resp.Response.MssgDet)
                Case "COMPLETE"
                    ' The cursor and splash are left as they are here, because FINALLY always
                    ' follows COMPLETE and resets them.
                    _showDetail()
                Case "ERROR"
                    ' FINALLY also follows ERROR, so this reset is repeated there; only ERROR
                    ' shows the message.
                    _isLoading = True
                    Me.Cursor = Cursors.Default
                    _loadingEl.Hide()
                    MessageBox.Show(resp.Response.MssgGral, My.Resources.LBL_APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "FINALLY"
                    _isLoading = True
                    Me.Cursor = Cursors.Default
                    _loadingEl.Hide()

            End Select

        Catch ex As Exception
            MessageBox.Show(String.Format(My.Resources.MESSAGE_ERROR_UNEXPECTED, ex.Message), My.Resources.LBL_APPLICATION_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Check for internet access, read the remote version, then, only when it is newer, download,
    ''' unzip and merge the files. Every exception, including those from _verifyDotNET, becomes an
    ''' ERROR step.
    ''' </summary>
    Private Sub EventHandlerUpdate()
        Dim ex As Exception

        Dim pathNet40, filename As String
        Dim appdir As String
        Dim vnet As Version

        Dim version_app As String
        Dim tmpdir As String
        Dim intentos As Integer
        Dim descargado As Boolean

        Try

            _componentDownloader.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "BEGIN"
                                    })

            _componentDownloader.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "PROGRESS",
                                    .MssgGral = "Validando permiso de acceso a internet",
                                    .MssgDet = String.Empty
                                    })

            ' Checked first, so that no file is touched when the machine is offline.
            If Not CLS_ProductsProcess.IsConectedToInternet Then
                Throw New Exception("Este computador no tiene acceso a internet, por lo tanto no podra ejecutarse este proceso")
            End If

            ' Working folder under the roaming application data, used for both the version text
            ' and the archive.
            tmpdir = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                               "LORVAVEX", "MINETRA", "Updates")

            pathNet40 = System.IO.Path.Combine(tmpdir, "updatev40")
            appdir = Application.StartupPath

            filename = System.IO.Path.Combine(tmpdir, "updatev40.zip")

            vnet = _verifyDotNET(tmpdir, _componentDownloader)
            version_app = CLS_ProductsProcess.GetAssemblyVersion("MINETRA.CHK.EXE")

            If New Version(If(String.IsNullOrEmpty(version_app), "5.0.0.0", version_app.Trim)) < vnet Then
                _componentDownloader.FireEvent(
                    New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRESS",
                                            .MssgGral = "Actualizando la version de .net instalada",
                                            .MssgDet = "0 a 0"})

                intentos = 0
                descargado = False

                ' At most five attempts; each failure is swallowed, and the loop stops at the
                ' first download that returns.
                While intentos < 5 AndAlso Not descargado
                    Try
                        intentos += 1

                        ' Removes what an earlier attempt left behind, so DownloadFile writes a
                        ' fresh file.
                        If File.Exists(filename) Then File.Delete(filename)

                        ' Numbers retries rather than attempts: the second attempt shows "Intento
                        ' 1...".
                        If intentos > 1 Then
                            _componentDownloader.FireEvent(
                            New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRESS",
                                                    .MssgGral = String.Format("Intento {0}...", intentos - 1),
                                                    .MssgDet = "0 a 0"})
                        End If

                        'esto descarga el archivo dedde el web
                        Using wcDownloader As New WebClient()

                        'Con credenciales, para restringir el acceso a este archivo
                        wcDownloader.Credentials = New NetworkCredential(My.Settings.UpdaterUser, My.Settings.UpdaterPassword)
                        ' Uses the updater user and password from the application settings.
                        wcDownloader.DownloadFile(New Uri(urldotnet), filename)
                        End Using
                        ' Reached only when DownloadFile returned without throwing.
                        descargado = True

                    Catch
                    End Try
                End While

                _componentDownloader.FireEvent(
                   New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRESS",
                                           .MssgGral = "Descomprimiendo archivos .net",
                                           .MssgDet = "0 a 0"})

                '/stage1\instalar las librerias
                If File.Exists(filename) Then
                    ' Whether the file exists decides the next step, not descargado, so a missing
                    ' archive after all attempts raises the exception below.
                    Using zip1 As ZipFile = ZipFile.Read(filename)
                        ' Extracts into the updatev40 folder, overwriting files left there by an
                        ' earlier run.
                        zip1.ExtractAll(pathNet40, ExtractExistingFileAction.OverwriteSilently)
                        zip1.Dispose()
                    End Using

                Else
                    Throw New Exception("No fue posible descargar el archivo de actualización.")
                End If


                '/stage2\mover todos los elementos del zip al sistema

                _componentDownloader.FireEvent(
                   New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRESS",
                                           .MssgGral = "Aplicando cambios de instalacion de archivos .net",
                                           .MssgDet = "0 a 0"})

                ' GetFiles lists only top-level files, so nothing in subfolders is moved; the
                ' whole folder is deleted afterwards.
                Dim directorio As New DirectoryInfo(pathNet40)
                For Each archivo As FileInfo In directorio.GetFiles

                    Dim donde As String = Path.Combine(appdir, archivo.Name)

                    ' A file whose name contains version.versxml always replaces the installed
                    ' copy, because deleting the target first lets the Move below run.
                    If archivo.Name.ToLower.Contains("version.versxml") Then
                        If System.IO.File.Exists(donde) Then _
                            File.Delete(donde)
                    End If

                    ' Any other file is added only when absent. An existing app file is kept and
                    ' the extracted copy is discarded: a newer DLL with the same name does not
                    ' replace the old one.
                    If Not File.Exists(donde) Then
                        File.Move(archivo.FullName, donde)
                    Else
                        File.Delete(archivo.FullName)
                    End If
                Next 'archivos

                '/stage3\limpiar archivos temporales
                directorio.Delete(True)

            End If

            ' Also reached when no update was needed, so the detail program opens in both cases.
            _componentDownloader.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "COMPLETE"
                                    })

        Catch ex
            ' The exception message becomes the text of the dialog shown by DownloadHandler.
            _componentDownloader.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "ERROR",
                                    .MssgGral = ex.Message
                                    })
        Finally
            ' Sent on every path, so the UI and _isLoading are always restored.
            _componentDownloader.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "FINALLY"
                                    })
        End Try
    End Sub
    ''' <summary>
    ''' Downloads version.txt with up to five attempts and returns its first line as a Version. Any
    ''' failure after the attempts is wrapped in a Spanish message and thrown.
    ''' </summary>
    Private Function _verifyDotNET(ByVal tmpdir As String, ByRef wkCaptioDescription As CLS_BackgroundCallBack) As Version
        Try
            wkCaptioDescription.FireEvent(New CLS_BackgroundResponseInfo With {
                                    .StepCustom = "PROGRESS",
                                    .MssgGral = "Obteniendo informacion adicional...",
                                    .MssgDet = "Verificando la version de .net"
                                   })

            Dim filename As String
            Dim tmr_try As Integer
            Dim done_the_job As Boolean

            ' Stored in the same working folder as the archive, and deleted before each attempt.
            filename = System.IO.Path.Combine(tmpdir, "version.txt")
            tmr_try = 0
            done_the_job = False

            ' The loop ends either after five attempts or when a download returns without
            ' throwing.
            While tmr_try < 5 AndAlso (Not done_the_job = True)

                tmr_try += 1

                Try ' Creating or downloadingadd a new file on the remote computer.

                    If File.Exists(filename) Then
                        File.Delete(filename)
                    End If

                    ' From the second attempt on, the caption counts retries, e.g. "Reintentando
                    ' descargar (1).".
                    If tmr_try > 1 Then
                        wkCaptioDescription.FireEvent(
                        New CLS_BackgroundResponseInfo With {.StepCustom = "PROGRESS",
                        .MssgGral = String.Format("Reintentando descargar ({0}).", tmr_try - 1),
                        .MssgDet = "{0} a {1}"})
                    End If

                    'esto descarga el archivo dedde el web
                    Using wcDownloader As New WebClient()

                    'Con credenciales, para restringir el acceso a este archivo
                    wcDownloader.Credentials = New NetworkCredential(My.Settings.UpdaterUser, My.Settings.UpdaterPassword)
                    ' Same credentials as the archive download.
                    wcDownloader.DownloadFile(New Uri(nfoversion), filename)
                    End Using

                    done_the_job = True

                Catch
                End Try

            End While
            Dim version As String = If(IO.File.Exists(filename),
                                        IO.File.ReadAllLines(filename)(0),
                                        "5.0.0.0")
            Return New Version(version)

        Catch ex As Exception
            ' The original message follows a blank line.
            Throw New Exception(String.Format("Error al intentarcorregir la version de .net a instalar.{0}{0}{1}", Environment.NewLine, ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Starts MINETRA.CHK.EXE from the Resources folder under the startup path, passing the focused
    ''' row's program code. The Using disposes only the Process object; the started program keeps
    ''' running.
    ''' </summary>
    Private Sub _showDetail()
        Dim fi, pdi As Object
        Using p As New Process
            fi = New FileInfo(String.Format("{0}/Resources/{1}", IO.Path.GetFullPath(Application.StartupPath), "MINETRA.CHK.EXE"))

            pdi = New ProcessStartInfo
            pdi.FileName = fi.ToString
            pdi.WorkingDirectory = Environment.CurrentDirectory
            ' If no row is focused, the cell value is Nothing and the program code is formatted as
            ' empty.
            pdi.Arguments = String.Format("reportid:'webstore_219623' software_standalone:'{0}'", grvProducts.GetFocusedRowCellValue(grdColProgramCode))

            p.StartInfo = pdi
            p.StartInfo.UseShellExecute = False
            p.StartInfo.RedirectStandardOutput = False
            p.Start()
        End Using
    End Sub

    ''' <summary>
    ''' Asks the SOAP service whether the license's user has privileges, returning the HTTP status
    ''' through httpstatus. An empty response means True; any exception, including a service error
    ''' rethrown below, leaves the function with False, the Boolean default.
    ''' </summary>
    Private Function UserHasPrivileges(ByRef httpstatus As System.Net.HttpStatusCode) As Boolean
        Try
            Dim response As CLS_WebService.SOAP.WsResponseInfo

            Dim pars As CLS_WebService.SOAP.WsRequestInfo
            Dim _networkGlobalSection As New NetworkGlobalSection
            ' The license serial is the only body parameter sent to the service.
            Dim token As String = LORVAVEX.EVRERA.[GLOBAL].CONFIG.LicenseSerial

            Dim soapClient As New SOAP("CONNECT_UI_VERIFY_USERHASPRIVILEGES")
            pars = New CLS_WebService.SOAP.WsRequestInfo
            With pars
                .SoapAction = "http://dbst.example/UserHasPrivileges"
                .MethodName = "UserHasPrivileges"
                .Params = New Dictionary(Of String, String)
                .Params.Add("token", token)
                .HeaderName = "TokenApp"
                .HeaderParams = New Dictionary(Of String, String)
                ' The app key and app token go in the TokenApp SOAP header, not in the body.
                .HeaderParams.Add("appKey", _networkGlobalSection.GetAppKey())
                .HeaderParams.Add("appToken", _networkGlobalSection.GetAppToken())
            End With

            response = soapClient.Invoke(pars)
            httpstatus = response.StatusCode

            If response Is Nothing OrElse String.IsNullOrWhiteSpace(response.ResponseString) Then
                Return True
            Else
                ' A service-reported error is turned into an exception, which the empty Catch
                ' turns into False.
                If response.ResponseExceptionInfo IsNot Nothing Then
                    Throw New Exception(String.Format("{0}.{1}", response.ResponseExceptionInfo.Status, response.ResponseExceptionInfo.Message))
                End If

                Using ds As New DataSet
                    Using textReader = New System.IO.StringReader(response.ResponseString)
                        ds.ReadXml(textReader)
                    End Using

                    ' A returned table named Table with a label column is read as no privilege;
                    ' any other XML counts as privileged.
                    If ds IsNot Nothing AndAlso
                        ds.Tables.Contains("Table") AndAlso
                            ds.Tables("Table").Columns.Contains("label") Then

                        Return False

                    End If

                End Using

                Return True

            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Opens the focused row's URL, only when no other operation holds _isLoading. A row without a
    ''' URL does nothing beyond the first message.
    ''' </summary>
    Private Sub ProductLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemHyperLinkEdit4.Click
        If _isLoading Then
            _isLoading = False
            Try
                MessageBox.Show("Abriendo la pagina del producto")

                If grvProducts.GetFocusedRow IsNot Nothing AndAlso
                    Not String.IsNullOrEmpty(CStr(grvProducts.GetFocusedRowCellValue(grdColUrl))) Then

                    SetStatusMessage("Abriendo enlace...")
                    Process.Start(grvProducts.GetFocusedRowCellValue(grdColUrl))
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetStatusMessage(String.Empty)
                Me.Cursor = Cursors.Default
                _isLoading = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens the activation form for the focused product. An empty link value returns early, but
    ''' Finally still restores _isLoading.
    ''' </summary>
    Private Sub ActivateLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemHyperLinkEdit2.Click
        If _isLoading Then
            _isLoading = False
            Try
                Dim link As HyperLinkEdit = TryCast(sender, HyperLinkEdit)

                If link IsNot Nothing AndAlso String.IsNullOrEmpty(CStr(link.EditValue)) Then
                    Return
                End If

                ' A selected project is required, because its Id goes to the form.
                If Project IsNot Nothing Then
                    If grvProducts.GetFocusedRow IsNot Nothing Then
                        grvProducts.GetFocusedRowCellValue(grdColName).ToString.Trim()
                        SetStatusMessage(String.Format("Activando licencia de {0}...", grvProducts.GetFocusedRowCellValue(grdColCode)))

                        Using frm As New xCNC240010 With {
                            .ProjectId = Project.Id,
                            .ProgramCode = CStr(grvProducts.GetFocusedRowCellValue(grdColCode)),
                            .LicenseServiceProxy = LicenseServiceProxy,
                            .ProductUrl = CStr(grvProducts.GetFocusedRowCellValue(grdColUrl))
                        }
                            frm.ProjectId = Project.Id
                            frm.ProgramCode = CStr(grvProducts.GetFocusedRowCellValue(grdColCode))
                            frm.LicenseServiceProxy = LicenseServiceProxy
                            frm.ProductUrl = _productUrl

                            ' Only a confirmed dialog refreshes the serial keys and clears the
                            ' row's serial cell.
                            If frm.ShowDialog(Me.FindForm()) = DialogResult.OK Then
                                GetActualSerialKeys()
                                grvProducts.SetFocusedRowCellValue(grdColSerialKey, String.Empty)
                                MessageBox.Show("La licencia se activo correctamente.", "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End Using
                    End If
                Else
                    MessageBox.Show("Debe seleccionar un proyecto.")
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetStatusMessage(String.Empty)
                Me.Cursor = Cursors.Default
                _isLoading = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uninstalls the focused satellite after a lookup, a confirmation and a profile check. An
    ''' unknown program code ends silently.
    ''' </summary>
    Private Sub UninstallLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemHyperLinkEdit3.Click
        If _isLoading Then
            _isLoading = False
            Try
                Dim link As HyperLinkEdit = TryCast(sender, HyperLinkEdit)

                If link IsNot Nothing AndAlso String.IsNullOrEmpty(CStr(link.EditValue)) Then
                    Return
                End If

                Dim programCode As String = CStr(grvProducts.GetFocusedRowCellValue(grdColCode))

                SetStatusMessage("Buscando satelite...")
                Dim satellite As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo = New CLS_SatelliteBAL().GetSatellite(programCode)

                If satellite IsNot Nothing AndAlso
                    MessageBox.Show(String.Format("¿Desea desinstalar el satelite {0}?", programCode), "Confirmar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    ' Checked after the user confirms; the Return still runs Finally.
                    If Not IsAdministrator Then
                        MessageBox.Show(String.Format("Para desinstalar el satelite {0} se requiere el perfil {1}.", programCode, "Administrador"), "Satelites", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If

                    SetStatusMessage(String.Format("Desinstalando el satelite {0}...", programCode))
                    ' The grid is reloaded and success is reported only when RemoveSatellite
                    ' returns True.
                    If RemoveSatellite(satellite) Then
                        LoadData()
                        MessageBox.Show("El satelite se desinstalo correctamente.", "Satelites", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("No fue posible desinstalar el satelite. {0}", ex.Message), "Satelites", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                SetStatusMessage(String.Empty)
                Me.Cursor = Cursors.Default
                _isLoading = True
            End Try
        End If
    End Sub


#End Region

End Class

End Namespace

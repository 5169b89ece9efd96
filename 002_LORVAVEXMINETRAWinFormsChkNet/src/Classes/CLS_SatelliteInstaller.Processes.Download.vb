Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Net
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.comunDB
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Framework
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Requirements
Imports Ionic.Zip


Namespace Classes

    Partial Public Class CLS_SatelliteInstaller
        Partial Public Class CLS_Processes

            ''' <summary>
            ''' Accumulates the dependency result across calls. CheckRulesDependencia can only turn
            ''' it from True to False; once False, that method never sets it back.
            ''' </summary>
            Private RequerimientosValidos As Boolean

            ''' <summary>
            ''' Loads the install info of the satellite at NewVersion into InstalacionInfo, which
            ''' other steps here also read. It then checks each rule with Accion 1 and a non-empty
            ''' Parametros against the installed satellites. The result goes out through
            ''' SetRequirementStatus as Completed or Error. The function returns True whenever no
            ''' exception occurs, even when a dependency is missing, so callers must read the status
            ''' rather than the return value.
            ''' </summary>
            Public Function CheckRulesDependencia(ByVal SatelliteName As String, ByVal NewVersion As String) As Boolean
                Dim RequerimientoCompleto As Boolean
                Dim objStatusStep As New StatusVerifyStep
                Try
                    objStatusStep.CurrentStep = CLS_Process.VerifySteps.Dependence
                    objStatusStep.Status = CLS_Process.StatusStepType._Waiting
                    objStatusStep.Message = "Verificando dependencias..."
                    Call SetRequirementStatus(objStatusStep)
                    Dim mensaje As String = String.Empty
                    Dim mensajeRegla As String = String.Empty
                    Dim product As String = String.Empty
                    ' When either argument is Nothing, RequerimientoCompleto keeps its default
                    ' False and mensajeRegla stays empty, so the step is reported as Error with an
                    ' empty message.
                    If SatelliteName IsNot Nothing AndAlso Not NewVersion Is Nothing Then
                        InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, NewVersion)
                        RequerimientoCompleto = True
                        mensajeRegla = "Las Dependencias han sido identificadas correctamente..."
                        ' With no install info, or no rules, the requirement counts as complete
                        ' and the success message is kept.
                        If Not InstalacionInfo Is Nothing AndAlso Not InstalacionInfo.Reglas Is Nothing AndAlso InstalacionInfo.Reglas.Any Then
                            Dim listSatellites As List(Of CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo) = (New BusinessLayer.CLS_SatelliteBAL).GetSatellites()
                            ' Every rule is checked and none breaks the loop. When several
                            ' dependencies are missing, the last one overwrites the message and
                            ' the product: with missing "A" then "B", ProductName ends as "B".
                            For i As Integer = 0 To InstalacionInfo.Reglas.Length - 1
                                If InstalacionInfo.Reglas(i).Accion = 1 AndAlso Not String.IsNullOrEmpty(InstalacionInfo.Reglas(i).Parametros) Then
                                    ' Parametros is trimmed but ProgramCode is not, and the
                                    ' comparison is exact and case-sensitive, so "abc" does not
                                    ' match an installed "ABC".
                                    If listSatellites.Find(Function(x) x.ProgramCode = InstalacionInfo.Reglas(i).Parametros.Trim) Is Nothing Then
                                        RequerimientoCompleto = False
                                        mensajeRegla = String.Format("El satélite {0} debe estar instalado; se ha hecho modificaciones al proyecto. El satélite a instalar es: {1}.{2}", SatelliteName, InstalacionInfo.Reglas(i).Parametros.Trim, labelMessages.SolicitarSoporte)
                                        product = InstalacionInfo.Reglas(i).Parametros.Trim
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ' Both branches yield mensajeRegla, so the message is the last
                    ' missing-dependency text or the success text.
                    mensaje = CStr(IIf(RequerimientoCompleto, mensajeRegla, mensajeRegla))
                    RequerimientosValidos = CBool(IIf(RequerimientosValidos, RequerimientoCompleto, RequerimientosValidos))
                    Dim listStepsPermission As New CLS_Processes()
                    ' ProductName carries the code of the missing satellite on Error and is empty
                    ' on success.
                    objStatusStep.Status = If(RequerimientoCompleto, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error)
                    objStatusStep.Message = mensaje
                    objStatusStep.ProductName = product
                    Call SetRequirementStatus(objStatusStep)
                    Return True
                Catch ex As Exception
                    ' The step is set again here because the exception may come before the first
                    ' assignment in the Try.
                    objStatusStep.CurrentStep = CLS_Process.VerifySteps.Dependence
                    objStatusStep.Message = String.Format("No fue posible obtener el requerimiento: {0}", ex.Message)
                    objStatusStep.Status = CLS_Process.StatusStepType._Error
                    Call SetRequirementStatus(objStatusStep)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Offers to install the product named NameProduct for the given project through the
            ''' xCNC270010 dialog. If the user accepts, the satellite is registered. The function
            ''' returns the dialog's Result. When the project or name is Nothing, or no product has
            ''' that exact Name, nothing runs and the function returns the Boolean default False. An
            ''' exception reports a Dependence error and also returns False.
            ''' </summary>
            Public Function InstallDependency(ByVal ProyectInfo As CLS_ProjectInfo, ByVal NameProduct As String,
                                    ByVal NameForm As Object, ByVal processToPerform As Boolean) As Boolean
                Dim objStatusStep As New StatusVerifyStep
                Try
                    If ProyectInfo IsNot Nothing AndAlso NameProduct IsNot Nothing Then
                        Dim ProcessProduct As New CLS_ProductsProcess
                        Dim ProductSatellite As CLS_ProductoSatelliteInfo = CLS_ProductsProcess.GetProducts(ProyectInfo).Find(Function(x) x.Name = NameProduct)
                        Dim DownloadSatellites As Boolean
                        DownloadSatellites = False
                        If Not ProductSatellite Is Nothing Then
                            ' The dialog receives the product's name and version and the project.
                            ' It is disposed when the Using block ends, after ShowDialog returns
                            ' and Result has been read.
                            Using UnistallNew As New xCNC270010 With {.SatelliteName = ProductSatellite.Name, .SatelliteVersion = ProductSatellite.Version, .ProyectName = ProyectInfo}
                                With UnistallNew
                                    .NameForm = UnistallNew
                                    .EnableForm = True
                                    .ShowDialog()
                                    DownloadSatellites = .Result
                                End With
                            End Using
                            ' Registration with the satellite list happens only when the dialog
                            ' reports success. A cancelled dialog leaves the list untouched.
                            If DownloadSatellites = True Then
                                Dim satelliteBAL As New BusinessLayer.CLS_SatelliteBAL
                                satelliteBAL.RegisterSatellite(ProductSatellite.Name, ProductSatellite.Version)
                                Dim satellitesControl As New Controls.DownloadSatellitesXtraUserControl()
                                satellitesControl.LoadData()
                            End If

                            ' NameForm is typed Object, so LoadRequirements is bound at run time.
                            ' It runs whether or not the dependency was installed. If the object
                            ' has no such member, the call throws and lands in the Catch below.
                            NameForm.LoadRequirements()
                            ' CallBack is replaced by a new instance here. FindSatellite later
                            ' fires its bulletin event through this member.
                            CallBack = New CLS_BackgroundCallBack()
                            CallBack.RunMethod(New Threading.Thread(Sub()
                                                                    End Sub))
                            Return DownloadSatellites

                        End If
                    End If
                Catch ex As Exception
                    objStatusStep.CurrentStep = CLS_Process.VerifySteps.Dependence
                    objStatusStep.Message = String.Format("No fue posible instalar la dependencia: {0}", ex.Message)
                    objStatusStep.Status = CLS_Process.StatusStepType._Error
                    Call SetRequirementStatus(objStatusStep)
                End Try
            End Function

            ''' <summary>
            ''' Reads SatelliteName and NewVersion from the instance, not from parameters, and fills
            ''' InstalacionInfo with the install info for that version. Progress moves 0, 40, 80,
            ''' 100. It returns True only when CompleteInstall is True and a download URL exists.
            ''' With CompleteInstall False, a successful search still reports Completed but falls
            ''' through to the Boolean default False.
            ''' </summary>
            Public Function FindSatellite(ByVal CompleteInstall As Boolean) As Boolean
                Dim objStatusStep As New StatusStep
                With objStatusStep
                    .CurrentStep = CLS_Process.StepTypeUpdate.SearchSatellite
                    .Status = CLS_Process.StatusStepType._Waiting
                    .ProgressAmount = 0
                    .Message = "Identificando si se debe actualizar el satélite..."
                End With
                Try
                    SetProgressStatus(objStatusStep, "Realizando comprobación de conexión a internet...")
                    ' The internet check comes first, so no version lookup is made while offline.
                    If Not CLS_ProductsProcess.IsConectedToInternet() Then
                        Throw New Exception("No hay acceso a internet o puede estar detrás de un proxy.")
                    End If
                    objStatusStep.ProgressAmount = 40
                    SetProgressStatus(objStatusStep)
                    InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, NewVersion)
                    objStatusStep.ProgressAmount = 80
                    SetProgressStatus(objStatusStep)
                    ' A version without a download URL counts as nothing to download and becomes
                    ' an error status.
                    If InstalacionInfo Is Nothing OrElse String.IsNullOrEmpty(InstalacionInfo.URLDescarga) Then
                        Throw New Exception("No hay ninguna versión para descargar.")
                    Else
                        If Not String.IsNullOrEmpty(InstalacionInfo.Boletin) Then
                            ' The bulletin is raised as a custom "MostrarBoletin" event. BoolValue
                            ' tells the receiver whether a bulletin URL exists to show details. If
                            ' CallBack is Nothing here, the resulting exception turns the step
                            ' into an error.
                            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "MostrarBoletin", .StrValue = SatelliteName,
                                                                                    .MssgGral = String.Format("El satélite {0} {1} tiene informacion relacionada a la versión. Oprima Detalles para conocerla.", SatelliteName, InstalacionInfo.Boletin),
                                                                                    .BoolValue = Not String.IsNullOrEmpty(InstalacionInfo.URLBoletin)})
                        End If
                        objStatusStep.Status = CLS_Process.StatusStepType._Completed
                        objStatusStep.ProgressAmount = 100
                        objStatusStep.Message = "Se identificó versión del satélite. Dicha versión es válida."
                        SetProgressStatus(objStatusStep, "Se identificó versión del satélite. Dicha versión es válida.")
                        If CompleteInstall Then
                            Return True
                        End If
                    End If
                Catch ex As Exception
                    objStatusStep.Status = CLS_Process.StatusStepType._Error
                    objStatusStep.Message = String.Format("No se pudo identificar si había una nueva versión para el satélite: {0}", ex.Message)
                    SetProgressStatus(objStatusStep, objStatusStep.Message)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Ensures the download folder exists. It reuses an existing non-empty file, or else
            ''' downloads the package from InstalacionInfo.URLDescarga. In both cases it then proves
            ''' the file opens as a zip. A bad archive, or any exception, hands over to
            ''' RestartDownload, whose result is returned.
            ''' </summary>
            Public Function DownloadVersion() As Boolean
                Dim objStatusStep As StatusStep
                Try
                    objStatusStep = New StatusStep With {
                        .CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite,
                        .Status = CLS_Process.StatusStepType._Processing,
                        .ProgressAmount = 0,
                        .Message = String.Empty
                    }
                    ' The text depends on retryCount: 1 gives the first-attempt text, 3 gives
                    ' "Realizando el 3 intento...".
                    objStatusStep.Message = If(retryCount = 1, "Realizando el primer intento de descargar la nueva versión del satélite...",
                                               $"Realizando el {retryCount} intento de descargar la nueva versión del satélite...")
                    SetProgressStatus(objStatusStep, "Verificando existencia de directorios satélites (descargas y anteriores)...")
                    If Not Directory.Exists(PathFile.DownloadFullFolderName) Then
                        Directory.CreateDirectory(PathFile.DownloadFullFolderName)
                    End If
                    Dim sw As Boolean = False
                    ' A non-empty file is kept without downloading. sw is overwritten by the zip
                    ' check below, so a reused file is still validated before it counts.
                    If File.Exists(PathFile.DownloadFullFileName) AndAlso New FileInfo(PathFile.DownloadFullFileName).Length > 0 Then
                        sw = True
                    Else
                        ' A zero-length leftover is removed so the new download starts from an
                        ' empty target.
                        If File.Exists(PathFile.DownloadFullFileName) Then
                            File.Delete(PathFile.DownloadFullFileName)
                        End If
                        Using MyWebClient As New WebClient()
                        AddHandler MyWebClient.DownloadProgressChanged, AddressOf MainWebCliente_DownloadProgressChanged
                        AddHandler MyWebClient.DownloadFileCompleted, AddressOf MainWebCliente_DownloadFileCompleted
                        ' The download credentials come from the application settings.
                        Dim myCredential As New NetworkCredential(My.Settings.SatelliteDownloadUser, My.Settings.SatelliteDownloadPassword)
                        MyWebClient.Credentials = myCredential
                        MyWebClient.DownloadFileAsync(New Uri(Me.InstalacionInfo.URLDescarga), PathFile.DownloadFullFileName)
                        ' Blocks until MainWebCliente_DownloadFileCompleted sets the event.
                        ' WebClient raises completion on failure and on cancellation too, so a
                        ' failed transfer also releases the wait and is judged by the zip check.
                        _downloadCompletedEvent.Wait()
                        RemoveHandler MyWebClient.DownloadProgressChanged, AddressOf MainWebCliente_DownloadProgressChanged
                        RemoveHandler MyWebClient.DownloadFileCompleted, AddressOf MainWebCliente_DownloadFileCompleted
                        End Using

                    End If
                    Try
                        ' Reading the archive's directory is the integrity test. A truncated or
                        ' non-zip file throws here and sets sw to False. Nothing is extracted.
                        Using zip1 As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(PathFile.DownloadFullFileName)

                        End Using
                        sw = True
                    Catch ex As Exception
                        sw = False
                    End Try
                    If sw Then
                        objStatusStep.Status = CLS_Process.StatusStepType._Completed
                        objStatusStep.ProgressAmount = 100
                        objStatusStep.Message = "Se descargó el archivo descargado temporalmente."
                        SetProgressStatus(objStatusStep, objStatusStep.Message)
                        Return True
                    Else
                        Return RestartDownload()
                    End If
                Catch ex As Exception
                    Return RestartDownload()
                End Try
            End Function

            ''' <summary>
            ''' Signals completion without looking at the error or cancelled flags. Success is
            ''' decided afterwards by opening the file as a zip.
            ''' </summary>
            Private Sub MainWebCliente_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
                _downloadCompletedEvent.Set()
            End Sub

            ''' <summary>
            ''' Forwards WebClient's percentage as the step progress, with no message. A reporting
            ''' failure is only written to the console, so it never propagates into the WebClient
            ''' event.
            ''' </summary>
            Private Sub MainWebCliente_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
                Try
                    Dim objStatusStep As New StatusStep
                    With objStatusStep
                        .CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite
                        .Status = CLS_Process.StatusStepType._Processing
                        .ProgressAmount = e.ProgressPercentage
                        .Message = Nothing
                    End With
                    SetProgressStatus(objStatusStep)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Sub

            ''' <summary>
            ''' Makes sure no copy of the satellite launcher from MainPath is still running before
            ''' the update. The user must confirm with OK, after which each match is killed and
            ''' awaited. Cancel, or a pending confirmation shown by KillProcState, makes the step
            ''' fail and calls UpdateKillProcess. When nothing is running, the step completes
            ''' without a prompt.
            ''' </summary>
            Public Function KillProcess() As Boolean
                Dim objStatusStep As New StatusStep With {
                        .CurrentStep = CLS_Process.StepTypeUpdate.KillProcess,
                        .Status = CLS_Process.StatusStepType._Processing,
                        .ProgressAmount = 0,
                        .Message = String.Empty
                }
                Try
                    SetProgressStatus(objStatusStep, "Verificando si espera confirmación de cerrar proceso o si acaba de confirmar. Este proceso es necesario para realizar la actualización...")

                    ' While a confirmation is still pending, the step refuses to continue, so the
                    ' process list is never shown twice.
                    If KillProcState Then
                        Throw New Exception("GISOil está esperando que se confirme cerrar el proceso del satélite GISOil.")
                    End If
                    Dim listProcessStar As List(Of Process) = GetProcess()
                    If Not listProcessStar Is Nothing AndAlso listProcessStar.Count > 0 Then
                        If MessageBox.Show(String.Format(
                            "Se debe cerrar el satélite: {0}.{1}. Procure no tener información guardada en el satélite instalado, puesto que dicha información no se guarda. Debe salvar cualquier información en dicho satélite. Después de oprimir Aceptar, se realizarán las verificaciones necesarias para cerrar el proceso.",
                             SatelliteName, Environment.NewLine), "Confirmación Necesaria", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                            ' WaitForExit has no timeout, so the step waits as long as each killed
                            ' process takes to end. A failure from Kill or WaitForExit turns the
                            ' step into an error.
                            For Each pr As Process In listProcessStar
                                pr.Kill()
                                pr.WaitForExit()
                            Next
                        Else
                            Throw New Exception("No se puede realizar la actualización del satélite GISOil untill que se confirme la culminación del proceso.")
                        End If
                    End If

                    objStatusStep.Status = CLS_Process.StatusStepType._Completed
                    objStatusStep.ProgressAmount = 100
                    objStatusStep.Message = "Se dio certeza que no hay otro proceso abierto del satélite GISOil..."
                    SetProgressStatus(objStatusStep, objStatusStep.Message)
                    Return True
                Catch ex As Exception
                    objStatusStep.Status = CLS_Process.StatusStepType._Error
                    objStatusStep.Message = String.Format("No se pudo identificar si había una nueva versión para el satélite: {0}", ex.Message)
                    SetProgressStatus(objStatusStep, objStatusStep.Message)
                    UpdateKillProcess(CLS_Process.StepTypeUpdate.KillProcess)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Finds processes on this machine named SatelliteName and keeps only those whose
            ''' executable path equals MainPath\SatelliteName.exe, ignoring case. With MainPath
            ''' C:\Sat and SatelliteName Alpha, only C:\Sat\Alpha.exe is returned, and an Alpha.exe
            ''' started from another folder is left alone.
            ''' </summary>
            Private Function GetProcess() As List(Of Process)
                Dim listProcess As New List(Of Process)()
                Try
                    Dim processLauncher As Process() = Process.GetProcessesByName(SatelliteName, Environment.MachineName)
                    If Not processLauncher Is Nothing AndAlso processLauncher.Length > 0 Then
                        Dim expectedLauncherPath As String = IO.Path.GetFullPath(
                            IO.Path.Combine(PathFile.MainPath, $"{SatelliteName}.exe"))
                        For Each p As Process In processLauncher
                            Dim processLauncherId As String
                            Try
                                ' A process whose main module cannot be read is skipped rather
                                ' than failing the whole search.
                                processLauncherId = IO.Path.GetFullPath(p.MainModule.FileName)
                            Catch
                                Continue For
                            End Try
                            If processLauncherId.Equals(expectedLauncherPath, StringComparison.OrdinalIgnoreCase) Then
                                listProcess.Add(p)
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Any other failure is rethrown with a message, so KillProcess reports it as a
                    ' step error instead of assuming nothing is running.
                    Throw New Exception($"No se aseguró el cerrado de GISOil: {ex.Message}")
                End Try
                Return listProcess
            End Function

            ''' <summary>
            ''' Copies into the satellite backup folder those top-level files of MainPath whose
            ''' names appear in the file list of OldVersion's install info. Files absent from that
            ''' list, and subfolders, are not copied. Without install info or a file list, nothing
            ''' is copied and the step still completes. Errors call UpdateKillProcess with
            ''' BackupFiles.
            ''' </summary>
            Public Function BackCurrentVersion() As Boolean
                Dim objStatusStep As New StatusStep With {
                    .CurrentStep = CLS_Process.StepTypeUpdate.BackupFiles,
                    .Status = CLS_Process.StatusStepType._Processing,
                    .ProgressAmount = 0,
                    .Message = String.Empty
                }
                Try
                    SetProgressStatus(objStatusStep, "Realizando copia de seguridad de la versión actual del satélite...")

                    If KillProcState Then
                        Throw New Exception("GISOil está esperando que se confirme cerrar el proceso del satélite GISOil.")
                    End If

                    If Not Directory.Exists(PathFile.BackupSatelliteFullFolderName) Then
                        Directory.CreateDirectory(PathFile.BackupSatelliteFullFolderName)
                    End If
                    Dim folderActiveVersion As New DirectoryInfo(PathFile.MainPath)
                    Dim filesActiveVersion As FileInfo() = folderActiveVersion.GetFiles()
                    Dim instalacionInfoSt As ProductsService.CLS_InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, OldVersion)
                    Dim listBackFiles As New List(Of FileInfo)()
                    If Not instalacionInfoSt Is Nothing Then
                        If Not instalacionInfoSt.Archivos Is Nothing AndAlso instalacionInfoSt.Archivos.Length > 0 Then
                            For Each fileToBack As FileInfo In filesActiveVersion
                                ' Names match exactly and case-sensitively, so "App.DLL" is not
                                ' backed up for a listed "App.dll".
                                Dim filesToBackList As ProductsService.CLS_ArchivoInfo() = instalacionInfoSt.Archivos.Where(Function(ex) ex.Nombre = fileToBack.Name).ToArray()
                                If Not filesToBackList Is Nothing AndAlso filesToBackList.Length > 0 Then
                                    listBackFiles.Add(fileToBack)
                                End If
                            Next
                        End If
                    End If

                    ' Math.Max keeps the divisor at least 1. With 3 files, each step adds 33.33.
                    Dim porcentaje As Double = 100.0 / Math.Max(1, listBackFiles.Count)
                    ' Option Infer Off makes this an Object. The additions are late-bound, and
                    ' after the first one it holds a Double.
                    Dim totalPorcentage = 0
                    For Each fileInfoToBack As FileInfo In listBackFiles
                        CopyFiles(fileInfoToBack.FullName, PathFile.BackupSatelliteFullFolderName)
                        totalPorcentage += porcentaje
                        With objStatusStep
                            .Status = CLS_Process.StatusStepType._Processing
                            ' Math.Round rounds half to even and gives a whole Double, whose text
                            ' Integer.Parse reads. With 3 files the progress shows 33, 67 and 100.
                            .ProgressAmount = Integer.Parse(Math.Round(totalPorcentage))
                            .Message = $"Realizando copia de seguridad del archivo: {fileInfoToBack.Name}..."
                        End With
                        SetProgressStatus(objStatusStep)
                    Next
                    objStatusStep.Status = CLS_Process.StatusStepType._Completed
                    objStatusStep.ProgressAmount = 100
                    objStatusStep.Message = "Se ha realizado copia de seguridad..."
                    SetProgressStatus(objStatusStep, objStatusStep.Message)
                    Return True
                Catch ex As Exception
                    objStatusStep.Status = CLS_Process.StatusStepType._Error
                    objStatusStep.Message = String.Format("No se pudo identificar si había una nueva versión para el satélite: {0}", ex.Message)
                    SetProgressStatus(objStatusStep, objStatusStep.Message)
                    UpdateKillProcess(CLS_Process.StepTypeUpdate.BackupFiles)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Copies fullName into the Backup folder under the same name and replaces any earlier
            ''' copy. It does nothing when Backup is empty or the source is missing.
            ''' </summary>
            Private Sub CopyFiles(ByVal fullName As String, ByVal Backup As String)
                If Not String.IsNullOrEmpty(Backup) AndAlso File.Exists(fullName) Then
                    Dim infoFile As New FileInfo(fullName)
                    If Not Directory.Exists(Backup) Then Directory.CreateDirectory(Backup)
                    Dim newLocation = Path.Combine(Backup, infoFile.Name)
                    ' String.Compare with ignoreCase returns 0 for equal paths, which If reads as
                    ' False. So a file is never copied onto itself.
                    If String.Compare(fullName, newLocation, True) Then
                        If File.Exists(newLocation) Then
                            File.Delete(newLocation)
                        End If
                        File.Copy(fullName, newLocation)
                    End If
                End If

            End Sub


            ''' <summary>
            ''' Moves fullName into the Backup folder and returns True only when the move happens.
            ''' With deleteOverWrite, the destination is removed first; File.Delete does not throw
            ''' when the file is absent. When the destination still exists, the move is skipped and
            ''' False is returned. ValueReturn True then deletes the source: with an existing
            ''' destination and deleteOverWrite False, the source is removed and the old destination
            ''' kept. An empty Backup, a missing source or equal paths fall through to the Boolean
            ''' default False.
            ''' </summary>
            Private Function MoveFiles(ByVal fullName As String, ByVal Backup As String, ByVal ValueReturn As Boolean, ByVal deleteOverWrite As Boolean) As Boolean
                If Not String.IsNullOrEmpty(Backup) AndAlso File.Exists(fullName) Then
                    Dim infoFile = New FileInfo(fullName)
                    If Not Directory.Exists(Backup) Then Directory.CreateDirectory(Backup)
                    Dim newLocation As String = Path.Combine(Backup, infoFile.Name())
                    If String.Compare(fullName, newLocation, True) Then
                        If deleteOverWrite Then
                            File.Delete(newLocation)
                        End If
                        If Not File.Exists(newLocation) Then
                            File.Move(fullName, newLocation)
                            Return True
                        Else
                            If ValueReturn Then
                                File.Delete(fullName)
                            End If
                            Return False
                        End If
                    End If
                End If

            End Function
        End Class
    End Class

End Namespace

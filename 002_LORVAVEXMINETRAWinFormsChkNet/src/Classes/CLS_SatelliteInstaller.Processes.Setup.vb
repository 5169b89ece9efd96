' Runs the CHK update step for a satellite product, then records the installed result and clears
' the download cache. ExecuteCHK checks the rules and the project database connection, then
' compares the installed version with the target. If they differ, it runs each rule with Accion 2
' as an external tool, follows that tool's progress over a named pipe, and reports through
' SetProgressStatus. On success it records the module in the saved instance list through
' UpdatingInfoTargetMachine. DeleteZip is a separate step that empties the download folder and
' reports the removed version to the server.
Imports System.IO
Imports System.IO.Pipes
Imports System.Threading
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Business.Persistence
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Enums
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports System.Text
Namespace Classes
Partial Public Class CLS_SatelliteInstaller
#Region "Controls"
    Partial Public Class CLS_Processes

#Region "Private Variable"

        ''' <summary>
        ''' Checked once near the start of ExecuteCHK. When it is set, the step throws and goes
        ''' through the error path before any rule runs. Nothing in this file sets it.
        ''' </summary>
        Private _CancelProcess As Boolean


#End Region

        ''' <summary>
        ''' Returns True when the installed version already matches the target or when every Accion
        ''' 2 rule finishes. Any exception sets an error status, runs the backup or revert path and
        ''' returns False, so callers only see the Boolean and the reported status.
        ''' </summary>
        Public Function ExecuteCHK() As Boolean
            ' A single StatusStep instance is changed in place and passed to SetProgressStatus for
            ' every report in this step, including the reports made inside ReadProgressPlant.
            Dim ProgressStatus As New StatusStep With {.CurrentStep = CLS_Process.StepTypeUpdate.CHK, .Status = CLS_Process.StatusStepType._Processing, .ProgressAmount = 0, .Message = String.Empty}
            Dim _ProcessStartInfo As Object
            Try
                'Validaciones Iniciales
                SetProgressStatus(ProgressStatus, "Validando satisfacción de requerimientos para el proceso CHK")
                'Verificar si el proceso fue cancelado
                If _CancelProcess Then Throw New Exception("El proceso fue cancelado por el usuario")

                Dim _ProcessChk As New ProcessStartInfo

                ' InstalacionInfo is fetched from SatelliteName and NewVersion only when no
                ' earlier step has filled it, so a value set earlier is reused as it stands.
                If InstalacionInfo Is Nothing Then
                    InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(SatelliteName, NewVersion)
                End If
                'Verificando datos del proceso
                If InstalacionInfo.Reglas Is Nothing OrElse Not InstalacionInfo.Reglas.Any(Function(t) t.Accion = 2) Then
                    Throw New Exception("No hay reglas asociadas al proceso")
                End If


                ' Any failure while checking the connection is replaced by one fixed message, so
                ' the original exception text is not shown to the user.
                Try
                    Dim _classProject = New CLS_Project()
                    _classProject.VerifyConnectionToProjectDatabases(ProyectInfo)

                Catch pEx As Exception
                    Throw New Exception("No hay conexión de la base de datos del proyecto, verifica datos de acceso a las bases del proyecto")
                End Try

                'Verificación de la versión del producto instalado
                Dim ActualVersion As New Version(InstalacionInfo.Version)

                ' The installed version is read from a different source for each product. CHK.NET
                ' uses the Welravia product info and every other satellite uses its own satellite
                ' record. When no record exists, a fixed default version string is used so the
                ' comparison can still run.
                Dim ActualWelraviaVersion As Version
                If SatelliteName = "CHK.NET" Then
                    Dim _ProductInfo As CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo = (New CoreFoundation.Welravia.BusinessLayer.CLS_ProductInfo).GetEntityObject

                    If _ProductInfo Is Nothing Then
                        _ProductInfo = New CoreFoundation.Welravia.EntityObjects.CLS_ProductInfo With {.WelraviaVersion = "6.0.0.1204"}
                    End If
                    ActualWelraviaVersion = New Version(_ProductInfo.WelraviaVersion)
                Else
                    Dim _ProductInfo As CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo = (New CLS_SatelliteBAL).GetSatellite(SatelliteName)

                    If _ProductInfo Is Nothing Then
                        _ProductInfo = New CoreFoundation.CHK_NET.EntityObjects.CLS_SatelliteInfo With {.Version = "6.0.0.1204"}
                    End If
                    ActualWelraviaVersion = New Version(_ProductInfo.Version)
                End If

                ' An equal version ends the step at once with True. The rules are skipped, no
                ' completed status is reported here and UpdatingInfoTargetMachine is not called.
                If ActualWelraviaVersion = ActualVersion Then
                    Return True
                End If
                Dim strCommand As String

                'Busqueda de los parámetros del ejecutable
                For Each oRegla As ProductsService.CLS_ReglaInfo In InstalacionInfo.Reglas
                    If oRegla.Accion = 2 Then
                        ' Keeps the text up to and including "exe": "Tool.exe -u x"
                        ' gives IndexOf 5, +3 = 8, so "Tool.exe".
                        ' Parametros without "exe" gives its first two characters, so the
                        ' tool is not found and the step fails.
                        strCommand = oRegla.Parametros.Substring(0, oRegla.Parametros.IndexOf("exe") + 3)

                        'Execlooks
                        If oRegla.Parametros.Trim.Equals("execlooks -f") Then
                            ' A rule whose trimmed parameters are exactly "execlooks -f" only
                            ' reports progress for the product. No process is started for it.
                            ProgressStatus.Status = CLS_Process.StatusStepType._Processing
                            ProgressStatus.ProgressAmount = 0
                            ProgressStatus.Message = $"Actualizando el satélite {InstalacionInfo.Producto}"
                            SetProgressStatus(ProgressStatus, ProgressStatus.Message)
                        Else

                            'ChkNetCommand
                            If strCommand.Equals("ChkNetCommand.exe") Then
                                ' For ChkNetCommand.exe no process is started here either. The
                                ' project databases are verified again and again until that
                                ' succeeds or the user answers No. Answering No leaves the loop
                                ' and the step goes on without failing.
                                Dim _classProject = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project()
                                Dim Message As String = String.Empty
                                Dim _DatabasesVerified As Boolean
                                Do
                                    Try
                                        _DatabasesVerified = _classProject.VerifyProjectDatabases(ProyectInfo)
                                    Catch ex As Exception
                                        Message = ex.Message
                                    End Try

                                    ' The exception text is kept in Message and added to the
                                    ' dialog. The dialog shows the ChkNetCommandDAFile path and
                                    ' asks whether to retry.
                                    If _DatabasesVerified Then Exit Do

                                Loop While MessageBox.Show($"{PathFile.ChkNetCommandDAFile} no existe por favor solicite la instalación del satélite AINS previamente." & Environment.NewLine & Environment.NewLine & Message, "CHK", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes


                            Else
                                'Las demás actualizaciones
                                'Reemplazar los textos correspondientes (usuario, password, etc)
                                Dim strArgumentos = oRegla.Parametros.Replace(strCommand, String.Empty).Trim
                                ' These defaults are used only when the global user has no Login
                                ' or Password. The user is looked up by a fixed login first and
                                ' then falls back to the first user.
                                Dim _User As String = "SYSDBA"
                                Dim _Password As String = "masterkey"
                                [GLOBAL].gUsuario = CLS_USUARIO.GetUsuaurioByLogin_("SYSDBA")
                                If [GLOBAL].gUsuario Is Nothing Then
                                    [GLOBAL].gUsuario = PROCNASA.Classes.CLS_USUARIO.GetFirstUser()
                                End If
                                If [GLOBAL].gUsuario.Login IsNot Nothing Then _User = [GLOBAL].gUsuario.Login
                                If [GLOBAL].gUsuario.Password IsNot Nothing Then _Password = [GLOBAL].gUsuario.Password
                                ' The text after the command is kept as the tool arguments, with
                                ' the placeholders filled in. For example, "Tool.exe -u {USUARIO}"
                                ' becomes the arguments "-u " followed by the login. Replace
                                ' removes every occurrence of the command text, not only the first
                                ' one.
                                strArgumentos = strArgumentos.Replace("{USUARIO}", _User)
                                strArgumentos = strArgumentos.Replace("{PASSWOR}", _Password)

                                'Nueva Version de ProcessStartInfo
                                Dim ProcessExec As New Process()
                                Using ProcessExec
                                    ' The executable is resolved under PathFile.MainPath, not the
                                    ' current directory.
                                    _ProcessStartInfo = New ProcessStartInfo(New FileInfo($"{PathFile.MainPath}\{strCommand}").ToString, strArgumentos)
                                    ProcessExec.StartInfo = _ProcessStartInfo
                                    ' Standard output has to be redirected for BeginOutputReadLine
                                    ' to work. No OutputDataReceived handler is attached, so the
                                    ' output is read and dropped, and progress arrives only
                                    ' through the pipe.
                                    ProcessExec.StartInfo.UseShellExecute = False
                                    ProcessExec.StartInfo.RedirectStandardOutput = True
                                    ProcessExec.Start()
                                    ProcessExec.BeginOutputReadLine()
                                    Dim _cancelTokenSource As CancellationTokenSource = New CancellationTokenSource
                                    Dim _task As Task
                                    Dim _lastMessage As String
                                    Dim _piProgressProgram As String

                                    Try
                                        Dim _bytesMessage As Object
                                        ' This process is the pipe server. The started tool is
                                        ' expected to connect to the "ProgressProgram" pipe and
                                        ' send progress as messages, and only one instance is
                                        ' allowed.
                                        Using pipeClient = New NamedPipeServerStream("ProgressProgram", PipeDirection.InOut, 1, PipeTransmissionMode.Message)
                                            ' WaitForConnection blocks until a client connects. If
                                            ' the tool exits without connecting, this background
                                            ' loop connects a dummy client through
                                            ' ConnectProgressPipe so the wait ends instead of
                                            ' hanging.
                                            _task = Task.Factory.StartNew(Sub()
                                                                              While Not _cancelTokenSource.Token.IsCancellationRequested
                                                                                  Try
                                                                                      If ProcessExec.HasExited Then ConnectProgressPipe()
                                                                                  Catch
                                                                                  End Try
                                                                              End While
                                                                          End Sub, _cancelTokenSource.Token)
                                            pipeClient.WaitForConnection()
                                            ' The watcher is no longer needed once any client has
                                            ' connected, so it is stopped here.
                                            _cancelTokenSource.Cancel()
                                            _piProgressProgram = String.Empty
                                            _lastMessage = String.Empty
                                            ' New Byte(1024) makes a buffer of 1025 bytes. After
                                            ' each read, a fresh zeroed buffer of the same length
                                            ' replaces it so earlier text does not carry over.
                                            _bytesMessage = New Byte(1024) {}
                                            Dim _numCountLines As Int16 = 0

                                            While True
                                                ' The whole buffer is decoded as UTF-8, including
                                                ' any unused trailing bytes.
                                                pipeClient.Read(_bytesMessage, 0, _bytesMessage.Length)
                                                _piProgressProgram = System.Text.Encoding.UTF8.GetString(_bytesMessage)
                                                _bytesMessage = New Byte(_bytesMessage.Length - 1) {}

                                                ' Counts the reads. The check after the loop uses
                                                ' this count to tell whether the tool really sent
                                                ' progress.
                                                _numCountLines += 1

                                                If pipeClient.IsMessageComplete Then
                                                    ' "FALSE" is removed before parsing.
                                                    ' ReadProgressPlant can throw on an error message
                                                    ' from the tool, and that exception ends the loop.
                                                    _lastMessage = _piProgressProgram.Replace("FALSE", String.Empty)
                                                    ReadProgressPlant(_lastMessage, ProgressStatus)
                                                    If Not pipeClient.IsConnected Then Exit While
                                                End If
                                            End While
                                            If Not _task Is Nothing Then
                                                ' A count of one or less means the tool sent no
                                                ' usable progress. One example is the dummy
                                                ' connection made after the tool had already exited,
                                                ' and this case is treated as a failed run.
                                                If _numCountLines <= 1 Then Throw New Exception("La ejecución del proceso ePlan no es valido.")
                                            End If
                                        End Using

                                    Catch ex As Exception
                                        ' Only the message is kept, so the outer handler reports
                                        ' the same text, but the original stack trace is lost.
                                        Throw New Exception(ex.Message)
                                    Finally
                                        ' Gives the tool up to 10 seconds to exit after the pipe
                                        ' closes or after a failure. If it has not exited by then,
                                        ' it is killed before the Process is disposed.
                                        Dim _DateSinceExit As Boolean = ProcessExec.WaitForExit(10000)
                                        If Not _task Is Nothing AndAlso _task.IsCompleted Then _task.Dispose()
                                        If Not _DateSinceExit Then ProcessExec.Kill()
                                    End Try

                                End Using

                            End If
                        End If

                    End If
                Next
                ' Reached only after every Accion 2 rule has finished without throwing.
                ProgressStatus.Status = CLS_Process.StatusStepType._Completed
                ProgressStatus.ProgressAmount = 100
                ProgressStatus.Message = $"El satélite {InstalacionInfo.Producto} fue actualizado con éxito."
                SetProgressStatus(ProgressStatus, ProgressStatus.Message)
                'Actualizando información en la Maquina Destino
                UpdatingInfoTargetMachine(SatelliteName, InstalacionInfo)

                ' UpdatingInfoTargetMachine catches all of its own exceptions, so a failure to
                ' save the instance list does not change this result.
                Return True
            Catch ex As Exception
                ' The progress amount is left at its last value and only the status and message
                ' change.
                ProgressStatus.Status = CLS_Process.StatusStepType._Error
                ProgressStatus.Message = $"{ex.Message}"
                SetProgressStatus(ProgressStatus, ProgressStatus.Message)
                ' ProcessToPerform decides which recovery runs for the CHK step: BackupProcess
                ' when it is set, RevertChangesByError otherwise.
                If Me.ProcessToPerform Then
                    BackupProcess(CLS_Process.StepTypeUpdate.CHK)
                Else
                    RevertChangesByError(CLS_Process.StepTypeUpdate.CHK)
                End If

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Connects and closes right away, only to release the server's blocked WaitForConnection.
        ''' Every failure, including the one-second connect timeout, is ignored.
        ''' </summary>
        Private Sub ConnectProgressPipe()
            Try
                Dim pipeClient = New NamedPipeClientStream("ProgressProgram")
                pipeClient.Connect(1000)
                pipeClient.Dispose()
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Handles one pipe message. A "LERPiP-ePlan_" message carries a percentage; for example,
        ''' "LERPiP-ePlan_45" sets the progress to 45. A message containing "Exception_Plant_Lerp:"
        ''' is turned into an exception with the text that follows the marker. Any other message is
        ''' ignored.
        ''' </summary>
        Private Sub ReadProgressPlant(ThisMessage As String, ThiStatusStep As StatusStep)
            If ThisMessage.Contains("LERPiP-ePlan_") Then
                Dim _Porcent As Integer = Integer.Parse(ThisMessage.Replace("LERPiP-ePlan_", String.Empty).Trim)
                ThiStatusStep.Status = CLS_Process.StatusStepType._Processing
                ThiStatusStep.ProgressAmount = _Porcent
                ' At 100 or more the message becomes "Finalizando proceso". Below that it is
                ' Nothing, so only the progress amount changes.
                ThiStatusStep.Message = If(_Porcent >= 100, "Finalizando proceso", Nothing)
                SetProgressStatus(ThiStatusStep, Nothing)
            ElseIf ThisMessage.Contains("Exception_Plant_Lerp:") Then

                ' This exception passes through ExecuteCHK's pipe loop and reaches its error path.
                Throw New Exception(ThisMessage.Replace("Exception_Plant_Lerp:", String.Empty).Trim)
            End If

        End Sub

        ''' <summary>
        ''' Adds or updates the module entry for the satellite in the saved instance list, then
        ''' saves the list. Any exception is swallowed, so this never makes the caller fail.
        ''' </summary>
        Private Sub UpdatingInfoTargetMachine(ThisNameSatellite As String, ThisInstalacionInfo As ProductsService.CLS_InstalacionInfo)
            Try
                Dim MyClassInstances As New Instances()
                Dim Instances As List(Of Instance) = MyClassInstances.Deserialize()
                ' The instance is matched by the fixed lookup name "CHK.NET" and by the current
                ' working directory, whatever satellite name is passed in.
                Dim ThisInstance As Instance = Instances.FindAll(Function(p) p.LookupName.Equals("CHK.NET")).Find(Function(x) x.FolderPathInstallation.Equals(System.IO.Directory.GetCurrentDirectory()))
                ' With no matching instance, a new one is built from the global configuration:
                ' license, and name as ProjectName_ProjectCode. It gets a single module holding
                ' the target version, the current directory as its files path and one Executable
                ' named after the satellite.
                If ThisInstance Is Nothing Then
                    ThisInstance = New Instance()

                    ThisInstance.FolderPathInstallation = IO.Directory.GetCurrentDirectory()
                    ThisInstance.License = PROCNASA.GLOBAL.CONFIG.LicenseSerial
                    ThisInstance.NameInstallation = PROCNASA.GLOBAL.CONFIG.ProjectName + "_" + PROCNASA.GLOBAL.CONFIG.ProjectCode
                    ThisInstance.Modules = New List(Of [Module])
                    Dim ThisModule As New [Module]()
                    ThisModule.Name = ThisNameSatellite
                    ThisModule.Version = ThisInstalacionInfo.Version
                    ThisModule.ProcessStatus = ProcessStatus.Unprocessed
                    ThisModule.UpdateType = UpdateType.User
                    ThisModule.FilesPath = IO.Directory.GetCurrentDirectory()

                    Dim ThisExecutable As New Executable()
                    ThisExecutable.Name = ThisNameSatellite
                    ThisExecutable.ExecutableType = ExecutableType.[Module]

                    ' One ModuleFile is added for each file listed in the installation info, with
                    ' the same name and version.
                    For Each _Archivos As ProductsService.CLS_ArchivoInfo In ThisInstalacionInfo.Archivos
                        Dim MF As New ModuleFile()
                        MF.Name = _Archivos.Nombre
                        MF.Version = _Archivos.Version
                        ThisModule.Files.Add(MF)
                    Next

                    ThisModule.Executables.Add(ThisExecutable)

                    ThisInstance.Modules.Add(ThisModule)
                    Instances.Add(ThisInstance)

                    MyClassInstances.Save(Instances)
                Else
                    ' Modules are matched by exact, case-sensitive name. A module that is missing
                    ' is added with the same shape as in the new-instance branch.
                    Dim MyThisModule As [Module] = ThisInstance.Modules.Find(Function(p) p.Name.Equals(ThisNameSatellite))
                    If MyThisModule Is Nothing Then
                        Dim ThisModule As New [Module]()
                        ThisModule.Name = ThisNameSatellite
                        ThisModule.Version = ThisInstalacionInfo.Version
                        ThisModule.ProcessStatus = ProcessStatus.Unprocessed
                        ThisModule.UpdateType = UpdateType.User
                        ThisModule.FilesPath = IO.Directory.GetCurrentDirectory()

                        Dim ThisExecutable As New Executable()
                        ThisExecutable.Name = ThisNameSatellite
                        ThisExecutable.ExecutableType = ExecutableType.[Module]

                        For Each _Archivos As ProductsService.CLS_ArchivoInfo In ThisInstalacionInfo.Archivos
                            Dim MF As New ModuleFile()
                            MF.Name = _Archivos.Nombre
                            MF.Version = _Archivos.Version
                            ThisModule.Files.Add(MF)
                        Next

                        ThisModule.Executables.Add(ThisExecutable)

                        ThisInstance.Modules.Add(ThisModule)
                    Else
                        ' An existing module keeps its other settings. Only its version and file
                        ' list are replaced, and the list is cleared first so files from the old
                        ' version are not kept.
                        MyThisModule.Version = ThisInstalacionInfo.Version
                        MyThisModule.Files.Clear()
                        For Each _Archivos As ProductsService.CLS_ArchivoInfo In ThisInstalacionInfo.Archivos
                            Dim MF As New ModuleFile()
                            MF.Name = _Archivos.Nombre
                            MF.Version = _Archivos.Version
                            MyThisModule.Files.Add(MF)
                        Next
                    End If

                    MyClassInstances.Save(Instances)
                End If

            Catch
                'Do Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns True after the cache is cleared, the backup step has run and the completed
        ''' status is reported. Any exception reports an error and returns False, with no recovery
        ''' step.
        ''' </summary>
        Public Function DeleteZip() As Boolean
            Dim ProgressStatus As New StatusStep With {.CurrentStep = CLS_Process.StepTypeUpdate.DeleteZip, .Status = CLS_Process.StatusStepType._Processing, .ProgressAmount = 0, .Message = "Eliminando cache"}

            Try
                'Eliminando Archivo zip en Cache
                SetProgressStatus(ProgressStatus, "Eliminando cache")
                ' When the download folder does not exist, deleting is skipped and the rest of the
                ' step still runs.
                If Directory.Exists(PathFile.DownloadFullFolderName) Then
                    Dim DocumentDirectory As New DirectoryInfo(PathFile.DownloadFullFolderName)
                    Dim MyFiles As FileInfo() = DocumentDirectory.GetFiles()
                    Dim MyDirectory As DirectoryInfo() = DocumentDirectory.GetDirectories()
                    ' FilterFiles is passed the file array before the progress step size is
                    ' computed from the array's length.
                    FilterFiles(MyFiles)
                    ' Each deleted file or folder adds an equal share of 100. For example, 3 files
                    ' and 1 folder give 25 each. Math.Max keeps the divisor at 1 or more when the
                    ' folder is empty.
                    Dim _unitIncrement As Double = 100.0 / Math.Max(1, MyFiles.Count + MyDirectory.Count)
                    Dim _countProgress As Object = 0
                    For Each MyFile As FileInfo In MyFiles
                        Call File.Delete(MyFile.FullName)
                        _countProgress += _unitIncrement
                        ProgressStatus.Status = CLS_Process.StatusStepType._Processing
                        ProgressStatus.ProgressAmount = _countProgress
                        ProgressStatus.Message = Nothing
                        SetProgressStatus(ProgressStatus, Nothing)
                    Next

                    For Each MyFolder As DirectoryInfo In MyDirectory
                        Call Directory.Delete(MyFolder.FullName, True)
                        _countProgress += _unitIncrement
                        ProgressStatus.Status = CLS_Process.StatusStepType._Processing
                        ProgressStatus.ProgressAmount = _countProgress
                        ProgressStatus.Message = Nothing
                        SetProgressStatus(ProgressStatus, Nothing)
                    Next
                End If


                'Eliminando el backup de los productos
                CancelProcess()

                'Eliminando la información en el archivo xml
                If Not String.IsNullOrWhiteSpace(OldVersion) AndAlso Not String.IsNullOrWhiteSpace(NewVersion) Then
                    ' Runs only when both versions are known. A failed server update is reported
                    ' at 99 as a warning, and the step still finishes as completed.
                    If Not CLS_ProductsProcess.DeleteProductoByWs(SatelliteName, OldVersion, NewVersion) Then
                        ProgressStatus.Status = CLS_Process.StatusStepType._Processing
                        ProgressStatus.ProgressAmount = 99
                        ProgressStatus.Message = $"El proceso se ha completado, pero no fue posible actualizar el reporte de versionamiento en el servidor."
                        SetProgressStatus(ProgressStatus, Nothing)
                    End If
                End If

                'Informo de los cambios
                ProgressStatus.Status = CLS_Process.StatusStepType._Completed
                ProgressStatus.ProgressAmount = 100
                ProgressStatus.Message = "Todos los archivos fueron descargado en la ruta destino."
                SetProgressStatus(ProgressStatus, ProgressStatus.Message)
                ' The completed message is reported even when the server update above failed.
                Return True
            Catch ex As Exception
                ProgressStatus.Status = CLS_Process.StatusStepType._Error
                ProgressStatus.Message = $"{ex.Message}"
                SetProgressStatus(ProgressStatus, ProgressStatus.Message)
                Return False
            End Try


        End Function

    End Class
#End Region

End Class
End Namespace

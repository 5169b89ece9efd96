' Implements four steps of a satellite installation: zipping a backup folder, backing up project
' databases, extracting a downloaded package, and moving the extracted content into the main path.
' Each public step builds a StatusStep, reports through SetProgressStatus, and checks the shared
' _CancelProcess flag before doing any work. Each step returns True on success. On failure it
' reports the error, calls RollBackProgress or UndoUpdateProgress for its own step type, and
' returns False. Compression and extraction report per-entry progress from DotNetZip event
' handlers. MoveFiles expects unZipFile to have filled the uncompressed folder, and it appends the
' moved names to the shared fileNames list.
Imports System.IO
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_Process
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_Process.StatusStepType
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_Process.StepTypeUpdate
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace Classes

    Partial Public Class CLS_SatelliteInstaller


        Partial Public Class CLS_Processes



            ''' <summary>
            ''' Zips the contents of BackupSatelliteFullFolderName into BackupFullFolderName and
            ''' then deletes the source folder. It returns True even when the target archive already
            ''' exists and nothing is compressed.
            ''' </summary>
            Public Function CompressBackupFiles() As Boolean
                Dim CurrentStep As New StatusStep() With {
                   .CurrentStep = StepTypeUpdate.CompressFiles,
                   .Status = _Processing,
                   .ProgressAmount = 0,
                   .Message = String.Empty
               }

                Try
                    SetProgressStatus(CurrentStep, "Iniciando la compresión de archivos")

                    ' Cancellation is raised as an exception so that it follows the same path as a
                    ' real failure: Error status, rollback of this step, and a False result.
                    If Me._CancelProcess Then

                        Throw New Exception("Proceso cancelado por el usuario")

                    End If

                    ' The archive name is the file name of BackupFullFileName with a "Backup_"
                    ' prefix. For example, a name of app.zip gives
                    ' BackupFullFolderName\Backup_app.zip.
                    Dim backupFileName As String = Path.Combine(PathFile.BackupFullFolderName, "Backup_" & Path.GetFileName(PathFile.BackupFullFileName))

                    If File.Exists(backupFileName) Then
                        ' When the plain name is taken, the ".zip" text is removed and the current
                        ' day is appended in yyyyMMdd form plus ".zip", so a backup on another day
                        ' gets a new name.
                        Dim nameFile As String = backupFileName.Replace(".zip", String.Empty)
                        Dim currentdate As Date = Date.Now
                        backupFileName = $"{nameFile}_{currentdate.ToString("yyyyMMdd")}.zip"
                    End If

                    ' If the dated name also exists, as on a second run on the same day, no
                    ' archive is written and the source folder is kept, yet the step still reports
                    ' completion.
                    If Not File.Exists(backupFileName) Then

                        Using zip As New ZipFile()

                            ' The handler turns SaveProgress events into percentage updates for
                            ' this same step.
                            AddHandler zip.SaveProgress, AddressOf CompressingFilesDirectory
                            zip.AddDirectory(PathFile.BackupSatelliteFullFolderName)
                            zip.Save(backupFileName)

                        End Using

                        ' The archive is already saved at this point, so a failed deletion is only
                        ' written to the console and does not fail the step.
                        Try
                            Dim backupFolder As New IO.DirectoryInfo(PathFile.BackupSatelliteFullFolderName)
                            backupFolder.Delete(True)
                        Catch ex As Exception
                            Console.WriteLine(ex.Message)
                        End Try
                    End If


                    CurrentStep.Status = _Completed
                    CurrentStep.ProgressAmount = 100
                    CurrentStep.Message = "Archivos Comprimidos"
                    SetProgressStatus(CurrentStep, CurrentStep.Message)
                    Return True


                Catch ex As Exception

                    CurrentStep.Status = _Error
                    CurrentStep.Message = $"Ocurrió un error. Detalles: {ex.Message}"
                    SetProgressStatus(CurrentStep, CurrentStep.Message)
                    RollBackProgress(StepTypeUpdate.CompressFiles)
                    Return False

                End Try

            End Function

            Private Sub CompressingFilesDirectory(ByVal sender As Object, ByVal e As SaveProgressEventArgs)

                ' Only the event raised after each entry is written produces an update. Start,
                ' byte-level and completion events are ignored.
                If e.EventType = ZipProgressEventType.Saving_AfterWriteEntry Then

                    ' For example, 3 of 12 entries saved gives 3 * 100 / 12 = 25. CInt rounds the
                    ' Double result to the nearest integer.
                    Dim progress As Integer = CInt(e.EntriesSaved * 100 / e.EntriesTotal)
                    Dim CurrentStep As New StatusStep() With {
                       .CurrentStep = StepTypeUpdate.CompressFiles,
                       .Status = _Processing,
                       .ProgressAmount = progress,
                       .Message = $"{e.CurrentEntry?.FileName}"
                   }

                    ' No separate text is passed here; the entry name travels in
                    ' StatusStep.Message instead.
                    SetProgressStatus(CurrentStep, Nothing)

                End If
            End Sub

            ''' <summary>
            ''' With DoBackup True, this requires ProyectInfo, verifies every project database
            ''' connection, and runs BackupProject only when BackupCanBeDone agrees. In every
            ''' non-exception case it returns True, including when no backup was made.
            ''' </summary>
            Public Function BackupDB(ByVal DoBackup As Boolean) As Boolean
                Dim CurrentStep As New StatusStep() With {
                            .CurrentStep = StepTypeUpdate.BackupDB,
                            .Status = _Processing,
                            .ProgressAmount = 0,
                            .Message = String.Empty
                        }
                Try

                    SetProgressStatus(CurrentStep,
                                    $"Iniciando la creación de los respaldos de base de datos para el proyecto: {String.Empty}")

                    If _CancelProcess Then

                        Throw New Exception("Proceso cancelado por el usuario")

                    End If

                    If DoBackup Then

                        If (ProyectInfo Is Nothing) Then

                            Throw New Exception("Debe especificar el proyecto}.")

                        End If


                        Dim project As New CLS_Project

                        ' Any exception from the verification is replaced by a generic message, so
                        ' the original detail does not reach the status text.
                        Try
                            CurrentStep.ProgressAmount = 10
                            CurrentStep.Message = "Validando las conexiones de las bases de datos"
                            SetProgressStatus(CurrentStep, Nothing)
                            project.VerifyConnectionToProjectDatabases(ProyectInfo)
                        Catch
                            Throw New Exception("No se pudo establecer conexión a alguna (o algunas) de las bases de datos involucradas.")
                        End Try

                        ' The connection strings are fetched before the feasibility check but are
                        ' used only by BackupProject.
                        Dim connections As CLS_Config99 = project.GetConnectionStringsObject(ProyectInfo)
                        Dim canBackup As Boolean = project.BackupCanBeDone(ProyectInfo.PasswordServer, ProyectInfo.PasswordUser, ProyectInfo.PasswordPassword, ProyectInfo.EbookDatabase, ProyectInfo.PasswordDatabase, ProyectInfo.WelraviaDatabase)

                        ' When BackupCanBeDone returns False, no backup is made and the step
                        ' completes with the no-backup notice below.
                        If canBackup Then

                            CurrentStep.ProgressAmount = 20
                            CurrentStep.Message = "Creando los respaldos de la base de datos"
                            SetProgressStatus(CurrentStep, Nothing)

                            project.BackupProject(connections)
                        Else
                            ' DoBackup is passed ByVal, so this reset is local and only selects
                            ' the closing message.
                            DoBackup = False
                        End If

                    End If

                    CurrentStep.Status = _Completed
                    CurrentStep.ProgressAmount = 100
                    CurrentStep.Message = "Proceso Completado con Exito"
                    ' A call with DoBackup False also ends here and shows the no-project notice
                    ' with a Completed status.
                    If Not DoBackup Then

                        CurrentStep.Message = $"No hay proyecto asignado al satélite {String.Empty}, por lo tanto no fue posible generar backup de la base datos"

                    End If

                    SetProgressStatus(CurrentStep, CurrentStep.Message)

                    Return True

                Catch ex As Exception

                    CurrentStep.Status = _Error
                    CurrentStep.Message = $"Ocurrió un error. Detalles: {ex.Message}"
                    SetProgressStatus(CurrentStep, CurrentStep.Message)
                    RollBackProgress(StepTypeUpdate.BackupDB)
                    Return False

                End Try
            End Function

            ''' <summary>
            ''' Extracts DownloadFullFileName into UncompressedFullFolderName. A missing package
            ''' fails the step before any extraction starts.
            ''' </summary>
            Public Function unZipFile() As Boolean

                Dim CurrentStep As New StatusStep() With {
                   .CurrentStep = UnzipSatellite,
                   .Status = _Processing,
                   .ProgressAmount = 0,
                   .Message = String.Empty
               }

                Try

                    SetProgressStatus(CurrentStep, "Iniciando la descompresión del archivo")

                    If _CancelProcess Then
                        Throw New Exception("Proceso cancelado por el usuario")
                    End If

                    If Not File.Exists(PathFile.DownloadFullFileName) Then

                        Throw New Exception("No se encontró el archivo de instalación")

                    End If

                    Using zip As ZipFile = ZipFile.Read(PathFile.DownloadFullFileName)

                        AddHandler zip.ExtractProgress, AddressOf DeCompressingFilesDirectory
                        ' OverwriteSilently replaces files already in the target folder, such as
                        ' those left by an earlier run, without raising an error.
                        zip.ExtractAll(PathFile.UncompressedFullFolderName, ExtractExistingFileAction.OverwriteSilently)
                        zip.Dispose()

                    End Using

                    CurrentStep.Status = _Completed
                    CurrentStep.ProgressAmount = 100
                    CurrentStep.Message = "Archivos Descomprimidos"

                    SetProgressStatus(CurrentStep, CurrentStep.Message)
                    Return True

                Catch ex As Exception

                    CurrentStep.Status = _Error
                    CurrentStep.Message = $"Ocurrió un error. Detalles: {ex.Message}"
                    SetProgressStatus(CurrentStep, CurrentStep.Message)

                    ' ProcessToPerform, read as a Boolean, selects UndoUpdateProgress when True
                    ' and RollBackProgress otherwise. MoveFiles makes the same choice.
                    If ProcessToPerform Then

                        UndoUpdateProgress(UnzipSatellite)

                    Else

                        RollBackProgress(UnzipSatellite)
                    End If

                    Return False
                End Try
            End Function

            Private Sub DeCompressingFilesDirectory(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)

                If (e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry) Then

                    ' For example, 5 of 20 entries extracted gives 25.
                    Dim progress As Integer = CInt(e.EntriesExtracted * 100 / e.EntriesTotal)
                    Dim CurrentStep As New StatusStep() With {
                       .CurrentStep = UnzipSatellite,
                       .Status = _Processing,
                       .ProgressAmount = progress,
                       .Message = $"Descomprimiendo archivo: {If(e.CurrentEntry Is Nothing, Nothing, e.CurrentEntry.FileName)}"
                   }

                    SetProgressStatus(CurrentStep, Nothing)

                End If
            End Sub

            ''' <summary>
            ''' Moves the top-level extracted files and then the folders into the main path. Each
            ''' moved name is recorded in fileNames.
            ''' </summary>
            Public Function MoveFiles() As Boolean

                ' Files and folders are handled in two passes, and each pass runs its own progress
                ' from 0 to 100.
                Dim CurrentStep As New StatusStep() With {
                           .CurrentStep = StepTypeUpdate.MoveFiles,
                           .Status = _Processing,
                           .ProgressAmount = 0,
                           .Message = "Moviendo Archivos"
                       }

                Try

                    SetProgressStatus(CurrentStep, "Moviendo Archivos")

                    If _CancelProcess Then
                        Throw New Exception("Proceso cancelado por el usuario")
                    End If

                    Dim sourceFolder As New DirectoryInfo(PathFile.UncompressedFullFolderName)
                    Dim files As FileInfo() = sourceFolder.GetFiles()

                    ' Math.Max keeps an empty folder from dividing by zero. For example, 4 files
                    ' give 25 per file, so the percentages run 25, 50, 75, 100.
                    Dim stepAmount As Double = 100 / Math.Max(1, files.Count())
                    Dim progress As Double = 0
                    Dim currentFile As FileInfo

                    For i As Integer = 0 To files.Length - 1
                        currentFile = files(i)

                        ' The satellite's own package, named after SatelliteName, is not moved,
                        ' but it still advances the progress so the pass reaches 100.
                        If Not currentFile.Name = $"{SatelliteName}.zip" Then

                            ' The extension comparison is case-sensitive, so a file ending in
                            ' ".DLL" counts as a deployment file only through the deploy list.
                            Dim isDeployment As Boolean = (currentFile.Extension = ".dll") OrElse IsInDeployList(currentFile.Name)

                            ' A name is recorded only when MoveTo reports success. A False result
                            ' skips the file silently and does not fail the step.
                            If MoveTo(currentFile.FullName, PathFile.MainPath, True, isDeployment) Then

                                fileNames.Add(currentFile.Name)

                            End If

                        End If

                        progress += stepAmount

                        CurrentStep.Status = _Processing
                        CurrentStep.ProgressAmount = CInt(progress)
                        CurrentStep.Message = $"Moviendo: {currentFile.Name}"
                        SetProgressStatus(CurrentStep, CurrentStep.Message)

                    Next

                    ' GetDirectories returns only the top-level folders; each one is moved whole
                    ' together with its contents.
                    Dim folders As DirectoryInfo() = sourceFolder.GetDirectories()

                    stepAmount = 100 / Math.Max(1, folders.Count())
                    progress = 0

                    For Each folder As DirectoryInfo In folders

                        ' The target path is built with a literal backslash separator.
                        Dim targetPath As String = $"{PathFile.MainPath}\{folder.Name}"

                        ' A folder that already exists in the main path is left untouched, is not
                        ' recorded, and its extracted copy stays in the source folder.
                        If Not Directory.Exists(targetPath) Then

                            FileIO.FileSystem.MoveDirectory(folder.FullName, targetPath)
                            fileNames.Add(folder.Name)

                        End If

                        progress += stepAmount

                        CurrentStep.Status = _Processing
                        CurrentStep.ProgressAmount = CInt(progress)
                        CurrentStep.Message = $"Moviendo: {folder.Name}"
                        SetProgressStatus(CurrentStep, CurrentStep.Message)

                    Next

                    CurrentStep.Status = _Completed
                    CurrentStep.ProgressAmount = 100
                    CurrentStep.Message = "Archivos movidos"

                    SetProgressStatus(CurrentStep, CurrentStep.Message)

                    Return True
                Catch ex As Exception

                    CurrentStep.Status = _Error
                    CurrentStep.Message = $"Ocurrió un error. Detalles: {ex.Message}"
                    SetProgressStatus(CurrentStep, CurrentStep.Message)

                    If ProcessToPerform Then

                        UndoUpdateProgress(StepTypeUpdate.MoveFiles)

                    Else

                        RollBackProgress(StepTypeUpdate.MoveFiles)

                    End If

                    Return False

                End Try

            End Function

            ''' <summary>
            ''' Takes the first entry in InstalacionInfo.Archivos whose Nombre equals fileName
            ''' exactly and returns its Replace value. It returns False when there is no match.
            ''' </summary>
            Private Function IsInDeployList(ByVal fileName As String) As Boolean
                ' Declared as Object, so Replace is resolved at run time through late binding.
                Dim archivo As Object = InstalacionInfo.Archivos.FirstOrDefault(Function(item) item.Nombre = fileName)

                If (IsNothing(archivo)) Then

                    Return False
                Else

                    ' The late-bound value is converted to Boolean for the return; a value that
                    ' cannot be converted throws, which fails MoveFiles through its Catch.
                    Return archivo.Replace
                End If

            End Function

        End Class

    End Class
End Namespace

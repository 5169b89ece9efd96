' Handles the logging, progress reporting and rollback side of a satellite install. Progress goes
' out as callback events and can also be appended to a per-run log file. The rollback cascade
' walks installed steps in reverse: it moves installed items back to the extraction folder,
' deletes the extracted and downloaded files, extracts the newest backup zip and moves its files
' back into the application folder. Every path comes from a CLS_PathFiles that Initialize builds
' from the satellite name and versions, so Initialize must run before any other member here. The
' same process also records DLL versions in an XML list and registers the installed version.
Imports System.IO
Imports LORVAVEX.MINETRA.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.ChkNET.Classes.CHKDLL
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Utilidades
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.BussinesLogic
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.CoreFoundation.WebLogic
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EmbeddedResources

Namespace Classes
    Partial Public Class CLS_SatelliteInstaller
        Partial Public Class CLS_Processes

#Region "LOCAL VARIABLES"

            ''' <summary>
            ''' Both cleanup methods set this False on entry, once at every level of their
            ''' recursion.
            ''' </summary>
            Private executedProcess As Boolean
            ''' <summary>
            ''' Stays Nothing until Initialize runs, and every file and folder path here is read
            ''' through it.
            ''' </summary>
            Private PathFile As CLS_PathFiles

#End Region ' LOCAL VARIABLES

#Region "METHODS"

            ''' <summary>
            ''' Removes the newest file of each "lorvavex" module from the array and leaves older
            ''' versions and unrelated files. For example, Corelorvavex1.10.dll, Corelorvavex1.9.dll
            ''' and readme.txt leave Corelorvavex1.9.dll and readme.txt, because Version 1.10 beats
            ''' 1.9 on its minor part.
            ''' </summary>
            Private Sub GetValidFiles(ByRef files As FileInfo())
                Try
                    ' The array is left unchanged when it is Nothing or empty.
                    If files Is Nothing OrElse files.Length <= 0 Then Return
                    Dim lstFiles = files.ToList
                    ' The text before "lorvavex" is the module key and the rest, minus ".dll", is
                    ' its version. For example, "Corelorvavex1.10.dll" has key "Core" and version
                    ' 1.10.
                    Dim lastFilesModules = lstFiles.FindAll(Function(c) c.Name.Contains("lorvavex"))
                    If lastFilesModules Is Nothing OrElse lastFilesModules.Count <= 0 Then Return
                    Dim mLast As New List(Of String)
                    For Each item In lastFilesModules
                        If item.Name.Contains("lorvavex") Then
                            Dim sName As String = item.Name.Substring(0, item.Name.IndexOf("lorvavex"))
                            ' The first file seen for a key is stored. A later one replaces it
                            ' only when its version is strictly higher, so on equal versions the
                            ' first file is kept.
                            If mLast.Count > 0 AndAlso mLast.Any(Function(c) c.StartsWith(sName & "lorvavex")) Then
                                Dim sLastFileName As String = mLast.First(Function(x) x.StartsWith(sName & "lorvavex"))
                                ' The remaining text must parse as a dotted version, so a name
                                ' with another extension or extra text makes Version throw. The
                                ' Catch below then rethrows it with the method name in front.
                                Dim oNewFileVersion As New Version(item.Name.Replace(sName, String.Empty).Replace("lorvavex", String.Empty).Replace(".dll", String.Empty))
                                Dim oLastFileVersion As New Version(sLastFileName.Replace(sName, String.Empty).Replace("lorvavex", String.Empty).Replace(".dll", String.Empty))
                                If oNewFileVersion > oLastFileVersion Then
                                    mLast.Remove(sLastFileName)
                                    mLast.Add(item.Name)
                                End If
                            Else
                                mLast.Add(item.Name)
                            End If
                        End If
                    Next
                    If mLast IsNot Nothing AndAlso mLast.Count > 0 Then
                        For Each item In mLast
                            ' The match is by lowercase substring, so any file whose name contains
                            ' a kept newest name is removed too.
                            lstFiles.RemoveAll(Function(c) c.Name.ToLower.Contains(item.ToLower))
                        Next
                    End If
                    ' The result is written back through the ByRef parameter.
                    files = lstFiles.ToArray
                Catch ex As Exception
                    Throw New Exception($"GetValidFiles {ex.Message}")
                End Try
            End Sub

            ''' <summary>
            ''' Rewrites the stored DLL-version list so that it holds one entry for each file of the
            ''' current installation, alongside all other satellites' entries.
            ''' </summary>
            Private Sub SaveDLLVersionXML()
                Try
                    Dim rawInfo = CLS_ProductsDLL.LoadXML
                    Dim mAll = If(rawInfo Is Nothing, New List(Of CLS_ProductsDLL.SateliteInfo), rawInfo)
                    ' Old entries are removed by SatelliteName, but new entries take their name
                    ' from InstalacionInfo.Producto. A later run replaces them only when these two
                    ' values match.
                    mAll.RemoveAll(Function(c) c.NameSatelite = Me.SatelliteName)
                    If Me.InstalacionInfo.Archivos IsNot Nothing AndAlso Me.InstalacionInfo.Archivos.Length > 0 Then
                        For Each item In Me.InstalacionInfo.Archivos
                            Dim obj As New CLS_ProductsDLL.SateliteInfo() With {.NameSatelite = Me.InstalacionInfo.Producto, .VersionSatelite = Me.InstalacionInfo.Version, .NameDll = item.Nombre, .VersionDll = item.Version}
                            mAll.Add(obj)
                        Next
                    End If
                    CLS_ProductsDLL.SaveXML(mAll)
                Catch ex As Exception
                    Throw New Exception($"SaveDLLVersionXML {ex.Message}")
                End Try
            End Sub

            ''' <summary>
            ''' Builds the path helper from the current satellite name and versions. Call it again
            ''' if those values change, because the paths do not update on their own.
            ''' </summary>
            Public Sub Initialize()
                Me.PathFile = New CLS_PathFiles(Me.SatelliteName, Me.OldVersion, Me.NewVersion)
            End Sub

            ''' <summary>
            ''' Writes a message on log installation file
            ''' </summary>
            ''' <param name="text">The message.</param>
            Public Sub WriteOnLog(ByVal text As String)
                Dim message As String = Nothing
                Try
                    ' Empty or Nothing text writes nothing.
                    If String.IsNullOrEmpty(text) Then Exit Sub
                    ' If Initialize has not run, this throws and the message is silently dropped
                    ' by the Catch.
                    Dim fileName As String = Me.PathFile.LogFullFileName
                    ' Each entry ends with a space before the newline.
                    message = String.Format("{0} {1}", text, Environment.NewLine)
                    File.AppendAllText(fileName, message)
                    Exit Sub
                Catch
                    'Ignore
                End Try
            End Sub

            ''' <summary>
            ''' Fills in product name, new version and project id, then raises "UpdateStatusProcess"
            ''' on the callback. It logs only when a non-blank message is given, prefixed with the
            ''' local time in the current culture's default format.
            ''' </summary>
            Public Sub SetProgressStatus(ByVal status As StatusStep, Optional ByVal LogMessage As String = Nothing)
                ' This changes the caller's object. RestoreFiles relies on that when it reuses one
                ' StatusStep for every report.
                status.ProductName = Me.SatelliteName
                status.Version = Me.NewVersion
                If Me.ProyectInfo IsNot Nothing Then status.ProyectId = Me.ProyectInfo.Id
                If Me.CallBack IsNot Nothing Then Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UpdateStatusProcess", .Obj = status})
                If Not String.IsNullOrWhiteSpace(LogMessage) Then
                    Dim message As String = String.Format("{0}: {1}", DateTime.Now.ToLocalTime, LogMessage)
                    WriteOnLog(message)
                End If
            End Sub

            ''' <summary>
            ''' Rolls back from the step that failed through all earlier steps by calling itself
            ''' with the next step down. From CHK the order is: move files back, delete unzipped
            ''' files, restore the backup zip, restore backed-up files, then mark download and
            ''' search done. Entering at a later step skips the earlier undo actions. Any other step
            ''' value only resets the flag.
            ''' </summary>
            Private Sub CleanProcess(ByVal current As CLS_Process.StepTypeUpdate)
                executedProcess = False
                Select Case current
                    Case CLS_Process.StepTypeUpdate.CHK, CLS_Process.StepTypeUpdate.MoveFiles
                        ' fileNames must already be set here; a Nothing list makes the loop in
                        ' MoveFiles throw.
                        MoveFiles(Me.fileNames)
                        SetSuccess(CLS_Process.StepTypeUpdate.MoveFiles)
                        CleanProcess(CLS_Process.StepTypeUpdate.UnzipSatellite)
                    Case CLS_Process.StepTypeUpdate.UnzipSatellite
                        DeleteUnzipFiles()
                        SetSuccess(CLS_Process.StepTypeUpdate.UnzipSatellite)
                        CleanProcess(CLS_Process.StepTypeUpdate.CompressFiles)
                    Case CLS_Process.StepTypeUpdate.CompressFiles, CLS_Process.StepTypeUpdate.BackupDB
                        ' CompressFiles is marked done only if the backup extracted. The cascade
                        ' continues either way, and RestoreFiles then finds whatever is already in
                        ' the backup folder.
                        If RestoreBackup() Then SetSuccess(CLS_Process.StepTypeUpdate.CompressFiles)
                        CleanProcess(CLS_Process.StepTypeUpdate.BackupFiles)
                    Case CLS_Process.StepTypeUpdate.BackupFiles
                        RestoreFiles()
                        SetSuccess(CLS_Process.StepTypeUpdate.BackupFiles)
                        CleanProcess(CLS_Process.StepTypeUpdate.DownloadSatellite)
                    ' This is the end of the chain; nothing is undone here, and these steps are
                    ' only reported as completed.
                    Case CLS_Process.StepTypeUpdate.DownloadSatellite, CLS_Process.StepTypeUpdate.KillProcess
                        SetSuccess(CLS_Process.StepTypeUpdate.DownloadSatellite)
                        SetSuccess(CLS_Process.StepTypeUpdate.SearchSatellite)
                End Select
            End Sub

            ''' <summary>
            ''' A shorter rollback with no backup restore. It moves installed items back, then
            ''' deletes the unzipped and downloaded files, and reports the earlier steps as
            ''' completed.
            ''' </summary>
            Private Sub CleanProcessNew(ByVal current As CLS_Process.StepTypeUpdate)
                executedProcess = False
                Select Case current
                    Case CLS_Process.StepTypeUpdate.UnzipSatellite
                        DeleteUnzipFiles()
                        SetSuccess(CLS_Process.StepTypeUpdate.KillProcess)
                        SetSuccess(CLS_Process.StepTypeUpdate.DownloadSatellite)
                        SetSuccess(CLS_Process.StepTypeUpdate.SearchSatellite)
                    Case CLS_Process.StepTypeUpdate.MoveFiles, CLS_Process.StepTypeUpdate.CHK
                        MoveFiles(Me.fileNames)
                        SetSuccess(CLS_Process.StepTypeUpdate.BackupFiles)
                        CleanProcessNew(CLS_Process.StepTypeUpdate.UnzipSatellite)
                End Select
            End Sub

            ''' <summary>
            ''' Reports a step as completed with zero progress and the message "0", the same shape
            ''' used for completion everywhere in this class.
            ''' </summary>
            Private Sub SetSuccess(ByVal current As CLS_Process.StepTypeUpdate)
                Dim message As New StatusStep() With {.CurrentStep = current, .Status = CLS_Process.StatusStepType._Completed, .ProgressAmount = 0, .Message = "0"}
                SetProgressStatus(message)
            End Sub

            ''' <summary>
            ''' Forwards a requirement check result to the callback as "UpdateRequirementsStepInfo";
            ''' it does nothing when no callback is set.
            ''' </summary>
            Public Sub SetRequirementStatus(status As StatusVerifyStep)
                If Me.CallBack IsNot Nothing Then Me.CallBack.FireEvent(New CLS_BackgroundResponseInfo() With {.StepCustom = "UpdateRequirementsStepInfo", .Obj = status})
            End Sub

            ''' <summary>
            ''' Acts only when the downloaded zip exists. If it is absent, the extraction folder is
            ''' left in place even if it is present.
            ''' </summary>
            Private Sub DeleteUnzipFiles()
                Try
                    If System.IO.File.Exists(Me.PathFile.DownloadFullFileName) Then
                        Try
                            ' A failure deleting the folder does not stop the zip deletion that
                            ' follows.
                            If System.IO.Directory.Exists(Me.PathFile.UncompressedFullFolderName) Then System.IO.Directory.Delete(Me.PathFile.UncompressedFullFolderName, True)
                        Catch
                            'ignore
                        End Try
                        ' KeepDownloadedFile keeps the zip for later reuse, and only the extracted
                        ' folder is removed.
                        If Not Me.KeepDownloadedFile Then System.IO.File.Delete(Me.PathFile.DownloadFullFileName)
                    End If
                Catch ex As Exception
                    Console.WriteLine(String.Format("DeleteUnzipFiles: {0}", ex.Message))
                Finally
                    ' Runs whether or not deleting succeeded. In CleanProcess this reports
                    ' DownloadSatellite completed before UnzipSatellite.
                    SetSuccess(CLS_Process.StepTypeUpdate.DownloadSatellite)
                End Try
            End Sub

            ''' <summary>
            ''' Moves each named file or folder out of the application folder and back into the
            ''' extraction folder, which reverses the install copy.
            ''' </summary>
            Private Sub MoveFiles(ByVal files As List(Of String))
                Dim sPathActual As String
                Dim sPathLast As String
                For Each item In files
                    sPathLast = Me.PathFile.MainPath & Path.DirectorySeparatorChar & item
                    sPathActual = Me.PathFile.UncompressedFullFolderName & Path.DirectorySeparatorChar & item
                    ' Names found in neither form are skipped. An existing destination makes
                    ' File.Move or MoveDirectory throw, and that exception is not caught here, so
                    ' it reaches the cleanup caller.
                    If File.Exists(sPathLast) Then
                        File.Move(sPathLast, sPathActual)
                    ElseIf Directory.Exists(sPathLast) Then
                        FileIO.FileSystem.MoveDirectory(sPathLast, sPathActual)
                    End If
                Next
                Dim status As New StatusStep() With {.CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite, .Status = CLS_Process.StatusStepType._Completed, .ProgressAmount = 0, .Message = "0"}
                SetProgressStatus(status)
            End Sub

            ''' <summary>
            ''' Moves the files of the extracted backup into the application folder, then deletes
            ''' the backup folder. Progress counts down from 100 toward 0.
            ''' </summary>
            Private Sub RestoreFiles()

                Dim stateProcess As New StatusStep() With {.CurrentStep = CLS_Process.StepTypeUpdate.BackupFiles, .Status = CLS_Process.StatusStepType._Processing, .ProgressAmount = 0, .Message = Nothing}

                Dim backupPath As New DirectoryInfo(Me.PathFile.BackupSatelliteFullFolderName)

                If backupPath.Exists Then

                    ' Only top-level files are moved. Subfolders are not copied and are removed by
                    ' the recursive delete below.
                    Dim files = backupPath.GetFiles
                    ' The division is floating point, so with 4 files each step is 25 and the
                    ' reports are 75, 50, 25 and 0. With no files the result is Infinity, but the
                    ' loop never uses it.
                    Dim fileProcessAmount = 100 / files.Count

                    Dim progressAmount As Double = 0

                    For Each item In files
                        Try
                            Dim moveToPath = Path.Combine(Me.PathFile.MainPath, item.Name)
                            ' A file already in the application folder wins. The backup copy is
                            ' deleted instead of overwriting it.
                            If File.Exists(moveToPath) Then
                                item.Delete()
                            Else
                                item.MoveTo(moveToPath)
                            End If
                        Catch
                            'Ignore
                        End Try

                        progressAmount += fileProcessAmount
                        stateProcess.Status = CLS_Process.StatusStepType._Processing
                        stateProcess.ProgressAmount = 100 - progressAmount
                        stateProcess.Message = String.Format("{0}", item.Name)
                        SetProgressStatus(stateProcess)
                    Next
                    Try
                        backupPath.Delete(True)
                    Catch
                        'Ignore
                    End Try
                End If

                ' Completion is reported even when the backup folder did not exist.
                stateProcess.Status = CLS_Process.StatusStepType._Completed
                stateProcess.ProgressAmount = 0
                stateProcess.Message = "0"
                SetProgressStatus(stateProcess)
            End Sub

            ''' <summary>
            ''' Finds the newest valid "Backup_*.zip" in the backup folder and extracts it into the
            ''' satellite's backup folder, overwriting existing files. It returns False after
            ''' reporting an error on the CompressFiles step if anything throws.
            ''' </summary>
            Private Function RestoreBackup() As Boolean
                Try
                    Dim obj As New CLS_ComprimirBackup
                    Dim backupFolderName As String = Me.PathFile.BackupFullFolderName
                    Dim backupFullFileName As String = Me.PathFile.BackupFullFileName
                    ' The folder is created first so that GetFiles cannot fail on a missing
                    ' folder; an empty folder then leads to the not-found error.
                    If Not Directory.Exists(backupFolderName) Then Directory.CreateDirectory(backupFolderName)
                    Dim BackupFolder As New DirectoryInfo(backupFolderName)
                    ' For satellite "Sat" and old version "1.0", ReadInfo becomes "Sat_1.0", which
                    ' IsValidFileInfo gets through obj.
                    obj.ReadInfo = Path.GetFileNameWithoutExtension(Path.GetFileName(backupFullFileName))
                    ' Sorting by last write time in descending order puts the most recently
                    ' written matching backup first.
                    Dim BackupSelected As FileInfo() = BackupFolder.GetFiles("Backup_*.zip", SearchOption.TopDirectoryOnly).Where(AddressOf obj.IsValidFileInfo).OrderByDescending(Function(f) f.LastWriteTime).ToArray
                    ' This is caught below and reported as this step's error. The cascade then goes
                    ' on to RestoreFiles with no extracted backup.
                    If BackupSelected Is Nothing OrElse BackupSelected.Length <= 0 Then Throw New Exception("The backup file was not found.")
                    backupFullFileName = BackupSelected(0).FullName
                    If Directory.Exists(backupFolderName) AndAlso File.Exists(backupFullFileName) Then
                        Using zipFile = Ionic.Zip.ZipFile.Read(backupFullFileName)
                            AddHandler zipFile.ExtractProgress, AddressOf ZipFile_ExtractProgress
                            zipFile.ExtractAll(Me.PathFile.BackupSatelliteFullFolderName, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
                            zipFile.Dispose()
                        End Using
                    End If
                    Dim cuStatus As New StatusStep() With {.CurrentStep = CLS_Process.StepTypeUpdate.CompressFiles, .Status = CLS_Process.StatusStepType._Completed, .ProgressAmount = 0, .Message = "0"}
                    SetProgressStatus(cuStatus)
                    Return True
                Catch ex As Exception
                    ' The error text is both sent as status and written to the log.
                    Dim failed As New StatusStep() With {.CurrentStep = CLS_Process.StepTypeUpdate.CompressFiles, .Status = CLS_Process.StatusStepType._Error, .ProgressAmount = 0, .Message = String.Format("RestoreBackup: {0}", ex.Message)}
                    SetProgressStatus(failed, failed.Message)
                    Return False
                End Try
            End Function

            ''' <summary>
            ''' Reports extraction as remaining percent. After 1 of 8 entries, 12.5 rounds to 12
            ''' under banker's rounding, giving 88; after 8 of 8 it gives 0. The message is the
            ''' entry name in parentheses, or "()" when there is no current entry.
            ''' </summary>
            Private Sub ZipFile_ExtractProgress(sender As Object, e As Ionic.Zip.ExtractProgressEventArgs)
                If e.EventType = Ionic.Zip.ZipProgressEventType.Extracting_AfterExtractEntry Then
                    Dim percent As Integer = 100 - Math.Round(e.EntriesExtracted * 100 / e.EntriesTotal)
                    Dim addMessage = New StatusStep() With {.CurrentStep = CLS_Process.StepTypeUpdate.CompressFiles, .Status = CLS_Process.StatusStepType._Processing, .ProgressAmount = percent, .Message = String.Format("({0})", If(e.CurrentEntry Is Nothing, Nothing, e.CurrentEntry.FileName))}
                    SetProgressStatus(addMessage)
                End If
            End Sub

            ''' <summary>
            ''' Records the new version for this project and satellite. Every exception is
            ''' swallowed, including the one thrown when ProyectInfo is Nothing, so a failed
            ''' registration is not reported.
            ''' </summary>
            Public Sub RegisterInstallation()
                Try
                    CLS_ProductsProcess.RegisterProductVersion(Me.ProyectInfo.Id, Me.SatelliteName, Me.NewVersion)
                Catch ex As Exception
                End Try
            End Sub

#End Region ' METHODS

#Region "CLASSES"

            ''' <summary>
            ''' Builds every path for one install run from the satellite name and the old and new
            ''' versions. Logs and backups sit under the application folder, while downloads and
            ''' extraction sit under the roaming AppData "Lorvavex" folder.
            ''' </summary>
            Public Class CLS_PathFiles

                Public Const LorvavexSys As String = "Lorvavex.sys"

                Private _SatelliteName As String
                Private _oldVersion As String
                Private _newVersion As String
                ''' <summary>
                ''' Set once when the instance is created, so a new Initialize call starts a new log
                ''' file.
                ''' </summary>
                Private ReadOnly _logStamp As String = Now.ToString("_MMddyyyy_HHmmss")

                ''' <summary>
                ''' Initializes a new instance of the CLS_PathFiles class.
                ''' </summary>
                ''' <param name="SatelliteName">The satellite's name.</param>
                ''' <param name="OldVersion">The satellite's old version.</param>
                ''' <param name="NewVersion">The satellite's new version.</param>
                Public Sub New(ByVal SatelliteName As String, ByVal OldVersion As String, ByVal NewVersion As String)
                    Me._SatelliteName = SatelliteName
                    Me._oldVersion = OldVersion
                    Me._newVersion = NewVersion
                End Sub

                Public ReadOnly Property LogFullFileName As String
                    Get
                        ' The time part is fixed when this instance is created, so every read
                        ' gets the same file name. The date part begins with "_", giving
                        ' a double underscore after the version.
                        Return Path.Combine(Me.MainPath, FolderName.Downloads, String.Format("{0}_{1}_{2}_{3}.txt", "lorvavex_log", Me._SatelliteName, Me._newVersion, Me._logStamp))
                    End Get
                End Property

                ''' <summary>
                ''' This is the folder the running executable was started from, and all restored and
                ''' rolled-back files land here.
                ''' </summary>
                Public ReadOnly Property MainPath As String
                    Get
                        Return Path.GetFullPath(Application.StartupPath)
                    End Get
                End Property
                Public ReadOnly Property AppDataMainPath As String
                    Get
                        Return Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Lorvavex")
                    End Get
                End Property
                Public ReadOnly Property DownloadFullFolderName As String
                    Get
                        Return Path.Combine(AppDataMainPath, FolderName.Downloads, "Versions")
                    End Get
                End Property
                Public ReadOnly Property DownloadFullFileName As String
                    Get
                        ' For satellite "Sat" and new version "2.0" this is
                        ' AppData\Lorvavex\Downloads\Versions\Sat_2.0.zip.
                        Return Path.Combine(Me.DownloadFullFolderName, String.Format("{0}_{1}.zip", Me._SatelliteName, Me._newVersion))
                    End Get
                End Property

                Public ReadOnly Property UncompressedFullFolderName As String
                    Get
                        ' This is the same folder as DownloadFullFolderName with the satellite
                        ' name added, so the zip and its extracted folder sit side by side.
                        Return Path.Combine(AppDataMainPath, FolderName.Downloads, "Versions", Me._SatelliteName)
                    End Get
                End Property

                Public ReadOnly Property BackupFullFolderName As String
                    Get
                        Return Path.Combine(Me.MainPath, FolderName.Downloads, "Backup")
                    End Get
                End Property
                Public ReadOnly Property BackupSatelliteFullFolderName As String
                    Get
                        ' This is the target of RestoreBackup's extraction and the source that
                        ' RestoreFiles moves from.
                        Return Path.Combine(Me.MainPath, FolderName.Downloads, "Backup", Me._SatelliteName)
                    End Get
                End Property
                Public ReadOnly Property BackupFullFileName As String
                    Get
                        ' Named from the old version. The compress step writes the backup under
                        ' this name with the prefix "Backup_"; RestoreBackup uses it only to build
                        ' ReadInfo.
                        Return Path.Combine(Me.BackupFullFolderName, String.Format("{0}_{1}.zip", Me._SatelliteName, Me._oldVersion))
                    End Get
                End Property

                ''' <summary>
                ''' These are folder names shared by the path properties, and Downloads is the one
                ''' both roots use.
                ''' </summary>
                Public Class FolderName
                    Public Const Versions As String = "Versions"
                    Public Const Downloads As String = "Downloads"
                    Public Const Backup As String = "Backup"
                End Class

            End Class

#End Region ' CLASSES

        End Class
    End Class
End Namespace

' Runs the pre-install requirement checks for a satellite installation: internet connectivity,
' access to the application folder, free disk space for a database backup, and database backup
' permission. Each check builds a StatusVerifyStep and reports it as Waiting through
' SetRequirementStatus. It then reports the same step again as Completed or Error, with a message.
' The checks share the _permissions flag: CheckConnection assigns it and the later checks only AND
' their result into it, so CheckConnection has to run first for the combined flag to start from a
' fresh value. Each function returns True whenever its check ran to the end and False only when it
' threw, so a failed requirement shows up in the reported status and in _permissions, not in the
' return value.
Imports System.IO
Imports System.Net
Imports System.Threading
Imports Ionic.Zip
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Framework
Imports System.Net.NetworkInformation
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService

Namespace Classes
Partial Public Class CLS_SatelliteInstaller
    Partial Public Class CLS_Processes
        Private fileNames As New List(Of String)
        Private retryCount As Integer = 1
        Private fileNamesToUnzip As New List(Of String)
        Private KillProcState As Boolean = False
        Private _wasingUnZip As Boolean = False
        Private _downloadCompletedEvent As New ManualResetEventSlim(False)


#Region "New 3.1"
        Private _wc As WebClient
        ''' <summary>
        ''' Combined result of all requirement checks; it turns False as soon as one check fails and
        ''' only CheckConnection sets it back.
        ''' </summary>
        Private _permissions As Boolean = False
#End Region

#Region "Properties"

        Public Property SatelliteName As String
        Public Property OldVersion As String
        Public Property NewVersion As String
        Public Property ProyectInfo As Global.LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo
        Public Property InstalacionInfo As ProductsService.CLS_InstalacionInfo
        Public Property Automatic As Boolean
        Public Property CallBack As CLS_BackgroundCallBack
        Public Property KeepDownloadedFile As Boolean
        Public Property ProcessToPerform As Boolean
        ''' <summary>
        ''' Estimated database backup size in GB, filled by DiskSpace and compared with the whole
        ''' gigabytes free on the startup drive.
        ''' </summary>
        Public Property backupSize As Double

        ''' <summary>
        ''' When False, DiskSpace reports success without measuring anything and leaves _permissions
        ''' untouched.
        ''' </summary>
        Public Property doBackup As Boolean
#End Region

#Region "Contruction"
#End Region

#Region "Methods"


        ''' <summary>
        ''' Runs only the connection check and discards its result; the outcome reaches the caller
        ''' through the status callback.
        ''' </summary>
        Public Sub StartVerify()
            CheckConnection()
        End Sub

        ''' <summary>
        ''' Reports ONLINE or OFFLINE but returns True in both cases; the connectivity result is
        ''' kept only in _permissions and the reported status.
        ''' </summary>
        Public Function CheckConnection() As Boolean


            Dim addr As New StatusVerifyStep()

            Try
                addr.CurrentStep = CLS_Process.VerifySteps.Connection
                addr.Status = CLS_Process.StatusStepType._Waiting
                addr.Message = "Checking Internet Connection"

                SetRequirementStatus(addr)

                Dim Results As String = String.Empty
                Dim OK As Boolean = CLS_ProductsProcess.IsConectedToInternet()
                Results = IIf(OK, "ONLINE", "OFFLINE")
                ' Assigns rather than combines, which restarts the combined flag for a new round
                ' of checks.
                Me._permissions = OK

                With addr
                    .Status = If(OK, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error)
                    .Message = Results
                End With
                SetRequirementStatus(addr)

                Return True

            Catch ex As Exception

                addr.CurrentStep = CLS_Process.VerifySteps.Connection
                addr.Message = String.Format("Connection Error {0}", ex.Message)
                addr.Status = CLS_Process.StatusStepType._Error
                SetRequirementStatus(addr)

                Return False

            End Try
        End Function

        Public Function DiskPermission() As Boolean


            Dim addr As New StatusVerifyStep()

            Try
                addr.CurrentStep = CLS_Process.VerifySteps.PermissionFolder
                addr.Status = CLS_Process.StatusStepType._Waiting
                addr.Message = "Verifying Permissions Access"

                SetRequirementStatus(addr)

                Dim OK As Boolean = Nothing
                Try
                    ' Reading the ACL of the startup folder throws when the process lacks rights
                    ' to it; any exception here counts as insufficient permissions, and the
                    ' returned ACL itself is not used.
                    Directory.GetAccessControl(Application.StartupPath)
                    OK = True
                Catch
                    OK = False
                End Try


                Dim Results As String = IIf(OK, "ONLINE", "INSUFICIENT PERMISSIONS")

                ' Same as _permissions AndAlso OK: a False from an earlier check is never
                ' overwritten by a later success.
                Me._permissions = IIf(Me._permissions, OK, Me._permissions)

                With addr
                    .Status = If(OK, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error)
                    .Message = Results
                End With
                SetRequirementStatus(addr)

                Return True

            Catch ex As Exception

                addr.CurrentStep = CLS_Process.VerifySteps.PermissionFolder
                addr.Message = String.Format("Connection Error {0}", ex.Message)
                addr.Status = CLS_Process.StatusStepType._Error
                SetRequirementStatus(addr)

                Return False

            End Try
        End Function

        Public Function DiskSpace(Optional ProjectList As List(Of CLS_SatelliteInstaller.CLS_ProjectInfo) = Nothing) As Boolean

            Dim addr As New StatusVerifyStep()

            Try
                addr.CurrentStep = CLS_Process.VerifySteps.AvaliableSpace
                addr.Status = CLS_Process.StatusStepType._Waiting
                addr.Message = "Verifying Computer Space Availability"

                SetRequirementStatus(addr)

                If doBackup = False Then
                    addr.Status = CLS_Process.StatusStepType._Completed
                    addr.Message = "Disk Space OK (Don't need)"
                    SetRequirementStatus(addr)
                    Return True
                End If

                If Not ProjectList Is Nothing AndAlso ProjectList.Count > 0 Then
                    Dim ProjectDB As New CLS_Project()
                    backupSize = 0
                    For Each ProjectInfo As CLS_SatelliteInstaller.CLS_ProjectInfo In ProjectList
                        ' Switches the shared global connection configuration to each project in
                        ' turn before calling CheckSizeBackupDB; after the loop it is left set to
                        ' the last project in the list.
                        PROCNASA.[GLOBAL].CONFIG = ProjectDB.GetConnectionStringsObject(ProjectInfo)

                        ' Sums the project sizes into backupSize, while the single-project branch
                        ' assigns it.
                        If ProjectInfo.DoBackup Then _
                            backupSize += CLS_ProductsProcess.CheckSizeBackupDB()
                    Next
                Else
                    backupSize = CLS_ProductsProcess.CheckSizeBackupDB()
                End If

                ' Takes the first character of the startup path as the drive name, e.g. "C" from
                ' "C:\App".
                Dim diskCHK = Application.StartupPath.Substring(0, 1)
                Dim dinfo As DriveInfo = New DriveInfo(diskCHK)
                Dim ok As Boolean = False
                Dim msg As String = String.Empty

                ' If the drive is not ready, ok stays False and the step is reported as an error.
                If dinfo.IsReady Then
                    ' 1073741824 bytes is one GiB; the Double quotient is rounded when stored in
                    ' the Long, so 1.6 GB free becomes 2 and passes the check below, while 1.4
                    ' becomes 1 and fails it.
                    Dim sizeD As Long = dinfo.AvailableFreeSpace / 1073741824
                    If sizeD > 1 Then
                        ok = True
                    Else
                        msg = "Insufficient space"
                    End If

                    ' With 5 GB free and a 7 GB backup, a local database turns the result into an
                    ' error, while a remote database only gets a warning message and keeps ok as
                    ' set above (True when more than 1 GB is free).
                    If sizeD < backupSize Then

                        If CLS_ProductsProcess.IsLocalDB() Then
                            ok = False
                            msg = String.Format("Insufficient space - needed {0} GB.", backupSize)
                        Else
                            msg = String.Format("Backing up the database could take a long time, depending on the project size. Backup size is {0} GB", backupSize)
                        End If
                    End If
                End If

                Me._permissions = IIf(Me._permissions, ok, Me._permissions)

                With addr
                    .Status = If(ok, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error)
                    ' An empty msg is reported as ONLINE; a non-empty one is shown even when ok is
                    ' True, as with the remote-database warning.
                    .Message = If(String.IsNullOrEmpty(msg), "ONLINE", msg)
                End With
                SetRequirementStatus(addr)

                Return True

            Catch ex As Exception

                addr.CurrentStep = CLS_Process.VerifySteps.AvaliableSpace
                addr.Message = String.Format("Connection Error {0}", ex.Message)
                addr.Status = CLS_Process.StatusStepType._Error
                SetRequirementStatus(addr)

                Return False

            End Try
        End Function

        ''' <summary>
        ''' Checks backup rights for each project that wants a backup, stopping at the first one
        ''' without them; with no list it checks the current configuration once.
        ''' </summary>
        Public Function BackupPermission(Optional ProjectList As List(Of CLS_SatelliteInstaller.CLS_ProjectInfo) = Nothing) As Boolean

            Dim addr As New StatusVerifyStep()
            Try
                addr.CurrentStep = CLS_Process.VerifySteps.BackupPermission
                addr.Status = CLS_Process.StatusStepType._Waiting
                addr.Message = "Verifying Backup Permissions..."
                SetRequirementStatus(addr)

                Dim OK As Boolean
                Dim Results As String = String.Empty

                If Not ProjectList Is Nothing AndAlso ProjectList.Count > 0 Then
                    Dim ProjectDB As New CLS_Project()

                    For Each ProjectInfo As CLS_SatelliteInstaller.CLS_ProjectInfo In ProjectList
                        PROCNASA.[GLOBAL].CONFIG = ProjectDB.GetConnectionStringsObject(ProjectInfo)
                        ' Projects that skip the backup pass automatically and are not queried.
                        If Not ProjectInfo.DoBackup Then
                            OK = True
                        Else
                            OK = CLS_ProductsProcess.HasBackupPermission()
                        End If

                        ' Records the outcome on each checked project; projects after an early
                        ' exit keep whatever BackupPermission they already had.
                        ProjectInfo.BackupPermission = OK

                        If Not ProjectInfo.BackupPermission Then Exit For

                    Next
                Else
                    OK = CLS_ProductsProcess.HasBackupPermission()
                End If

                ' OK reflects the last project checked, which after an early exit is the failing
                ' one.
                Results = IIf(OK, "ONLINE", "BACKUP WRITE PERMISSION IN DATABASE ERROR")

                Me._permissions = IIf(Me._permissions, OK, Me._permissions)

                With addr
                    .Status = If(OK, CLS_Process.StatusStepType._Completed, CLS_Process.StatusStepType._Error)
                    .Message = Results
                End With
                SetRequirementStatus(addr)

                Return True

            Catch ex As Exception

                addr.CurrentStep = CLS_Process.VerifySteps.BackupPermission
                addr.Message = String.Format("Connection Error {0}", ex.Message)
                addr.Status = CLS_Process.StatusStepType._Error
                SetRequirementStatus(addr)

                Return False

            End Try
        End Function

#End Region
    End Class
End Class
End Namespace

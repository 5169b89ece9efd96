' Installs, updates and pre-checks satellite products for projects. Each public operation builds a
' CLS_Processes worker, copies the shared CallBack and settings onto it, and runs its steps in a
' fixed order, stopping at the first step that returns False. The plural methods post a start
' step, run the single-item method for each entry, then post completion, error and stopped steps
' through PostCallbackString. DownloadSatellite records each found installation in Installations,
' and UpdateSatellite later looks that record up by name and new version. Verification results
' come back through VerifyComplete and backupSize, not through return values.
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports LORVAVEX.EVRERA.DownloadService
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Log
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Utils
Imports LORVAVEX.EVRERA.Cryptology
Imports LORVAVEX.EVRERA.Threading
Imports LORVAVEX.EVRERA.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.EVRERA.Datasets
Imports LORVAVEX.EVRERA.BusinessLayer.ProjectConfig
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports LORVAVEX.EVRERA.DownloadService.Extensions

Namespace Classes
    Partial Public Class CLS_SatelliteInstaller
        Public Property ProductsList As List(Of CLS_ProductoSatelliteInfo)
        Public Property SatelliteName As String
        Public Property SatelliteVersion As String

        ''' <summary>
        ''' When False, DownloadSatellite deletes the zip after the files have been moved; when
        ''' True, the zip is left in place.
        ''' </summary>
        Public Property KeepDownloadedFile As Boolean

        ''' <summary>
        ''' Every CLS_Processes created here gets this callback, and PostCallbackString calls
        ''' FireEvent on it directly, so it must be set before any plural method runs.
        ''' </summary>
        Public Property CallBack As CLS_BackgroundCallBack

        Public Property ProjectsList As List(Of LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo)


        ''' <summary>
        ''' DownloadSatellite adds one entry per satellite it finds, even if a later step fails.
        ''' UpdateSatellite searches this list to attach the matching record to its worker.
        ''' </summary>
        Public Property Installations As List(Of CLS_InstalacionInfo) = New List(Of CLS_InstalacionInfo)


        Public Property ProyectINFOInstall As LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects.CLS_ProjectInfo


        Public Property installComplete As Boolean
        ''' <summary>
        ''' Holds the outcome of the latest VerifyRequirementInstall run.
        ''' </summary>
        Public Property VerifyComplete As Boolean

        Public Property isInstallProcess As Boolean

        Public Property OnlyUpdateDlls As Boolean

        ''' <summary>
        ''' Copied from the worker only after its disk-space check passes, so a run that fails
        ''' earlier leaves the previous value.
        ''' </summary>
        Public Property backupSize As Double

        ''' <summary>
        ''' Passed to the worker by VerifyRequirementInstall before its checks run.
        ''' </summary>
        Public Property doBackup As Boolean = True

        ''' <summary>
        ''' Checks run in order: connection, disk permission, disk space, backup permission. The
        ''' first False ends the method quietly, so the caller cannot tell which check failed except
        ''' through what the worker posts.
        ''' </summary>
        Public Sub VerifyRequirement(Optional ByVal ListProjectInfo As List(Of CLS_ProjectInfo) = Nothing)
            Try
                Dim Process As CLS_Processes
                Process = New CLS_Processes
                Process.CallBack = CallBack
                If Not Process.CheckConnection Then Exit Sub
                If Not Process.DiskPermission Then Exit Sub
                ' An exception from any check is passed to the caller.
                If Not (If(ListProjectInfo Is Nothing, Process.DiskSpace(Nothing), Process.DiskSpace(ListProjectInfo))) Then Exit Sub

                If Not Process.BackupPermission(ListProjectInfo) Then Exit Sub

            Catch ex As Exception
                'wrapper Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' ProgressSTOPPED is posted only after the checks return normally, ProgressERROR only on
        ''' an exception, and ProgressCompleted in every case because it sits in Finally.
        ''' </summary>
        Public Sub VerifyRequirements(ByVal ProjectsList As List(Of CLS_ProjectInfo))
            Try
                PostCallbackString(CallBack, CLS_ProductIDs.ProcessVerifyRequirements, Nothing)
                VerifyRequirement(ProjectsList)
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressSTOPPED, Nothing)
            Catch ex As Exception
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            Finally
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressCompleted, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' A fresh worker is used for each product. The order matters: running processes are killed
        ''' before the current version is backed up and compressed, and only then is the new archive
        ''' unzipped and its files moved.
        ''' </summary>
        Public Sub DownloadSatellite(ByVal ProductInfo As CLS_ProductInfo)
            Try
                Dim Process As CLS_Processes
                Process = New CLS_Processes
                Process.CallBack = CallBack
                Process.SatelliteName = ProductInfo.Name
                Process.OldVersion = ProductInfo.Version
                Process.NewVersion = ProductInfo.NewVersion
                Process.Initialize()
                If Not Process.FindSatellite(True) Then Exit Sub
                ' Recorded before the download starts, so UpdateSatellite can find the
                ' installation even when a later step stops this method.
                Installations.Add(Process.InstalacionInfo)
                If Not Process.DownloadVersion Then Exit Sub
                If Not Process.KillProcess() Then Exit Sub
                If Not Process.BackCurrentVersion() Then Exit Sub
                If Not Process.CompressBackupFiles() Then Exit Sub
                If Not Process.unZipFile() Then Exit Sub
                If Not Process.MoveFiles() Then Exit Sub
                If Not KeepDownloadedFile Then Process.DeleteZip()
            Catch ex As Exception
                ' Failures are written to the console and posted through the callback as an
                ' error before DownloadSatellites reports completion.
                Console.WriteLine(String.Format("Error {0} al descargar satelite", ex.Message))
                If CallBack IsNot Nothing Then PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' DownloadSatellite catches its own exceptions, so one failed product does not stop the
        ''' loop. The catch here mainly covers a failing callback post or a Nothing list.
        ''' </summary>
        Public Sub DownloadSatellites(ByVal ProductsList As List(Of CLS_ProductInfo))
            Try
                PostCallbackString(CallBack, CLS_ProductIDs.ProcessDownload, Nothing)
                For Each item In ProductsList
                    DownloadSatellite(item)
                Next
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressCompleted, Nothing)
            Catch ex As Exception
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            Finally
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressSTOPPED, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' One worker serves the whole project. The database backup runs once up front, and then
        ''' the same worker is reconfigured and re-initialized for each product.
        ''' </summary>
        Public Sub UpdateSatellite(ByVal ProjectInfo As CLS_ProjectInfo)
            Try
                If Not ProjectInfo.BackupPermission Then Exit Sub
                Dim BL As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
                BL = New CoreFoundation.Chk_Net.BusinessLayer.CLS_Project

                Dim strFileName As CLS_Config99 = BL.GetConnectionStringsObject(ProjectInfo)
                strFileName.LoadXMLSchema()
                ' The file name is changed before Save, so the connection settings are saved under
                ' this name.
                strFileName.ConfigFileName = "BackupConectionFile.xml"
                strFileName.Save()

                Dim Process As CLS_Processes

                Process = New CLS_Processes
                Process.CallBack = CallBack
                Process.ProyectInfo = ProjectInfo
                Process.Initialize()
                ' A False result from the database backup skips every product of this project.
                If Not Process.BackupDB(ProjectInfo.DoBackup) Then
                    Exit Sub
                End If
                Dim Products As List(Of CLS_ProductoSatelliteInfo)
                Products = CLS_ProductsProcess.GetProducts(ProjectInfo)
                For Each item In ProjectInfo.ProductsListInfo
                    With item
                        Try
                            Dim DataMatch As CLS_ProductoSatelliteInfo
                            ' The lookup uses exact name equality. For example, installed item "A"
                            ' at version 1 matched with available "A" at version 2 gives
                            ' OldVersion 1 and NewVersion 2.
                            DataMatch = Products.Find(Function(x)
                                                          Return x.Name = item.Name
                                                      End Function)
                            ' Installed products with no available counterpart are skipped, and
                            ' their UpdateCompleted is left untouched.
                            If DataMatch Is Nothing Then Continue For
                            With Process
                                .SatelliteName = item.Name
                                .OldVersion = item.Version
                                .NewVersion = DataMatch.Version
                                If Not Installations Is Nothing Then
                                    ' The name is compared without regard to case, and the new
                                    ' version must match exactly. If nothing was downloaded for
                                    ' this satellite, Find returns Nothing and the worker runs
                                    ' without an installation record.
                                    .InstalacionInfo = Installations.Find(Function(delegateParam As CLS_InstalacionInfo) String.Equals(delegateParam.Name, Process.SatelliteName, StringComparison.OrdinalIgnoreCase) AndAlso
                                                                                      delegateParam.NewVersion = Process.NewVersion)

                                End If

                                .Initialize()
                                item.UpdateCompleted = If(.ExecuteCHK(), UpdateProcStatus.Completed, UpdateProcStatus.Failed)
                            End With

                        Catch ex As Exception
                            ' The exception is only logged, so the loop continues with the next
                            ' product and this item's UpdateCompleted keeps its prior value.
                            Console.WriteLine(String.Format("Error {1} al actualizar el satelite {0}", item.Name, ex.Message))
                        End Try

                    End With
                Next
            Catch ex As Exception
                Console.WriteLine(String.Format("Error {0} al actualizar satelites", ex.Message))
                If CallBack IsNot Nothing Then PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            End Try
        End Sub


        ''' <summary>
        ''' Callback posts follow the same order as DownloadSatellites: completed inside the Try,
        ''' stopped always.
        ''' </summary>
        Public Sub UpdateSatellites(ByVal ProjectsProductsList As List(Of CLS_ProjectInfo))
            Try
                PostCallbackString(CallBack, CLS_ProductIDs.ProcessUPDATE, Nothing)
                For Each item In ProjectsProductsList
                    UpdateSatellite(item)
                Next
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressCompleted, Nothing)
            Catch ex As Exception
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            Finally
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressSTOPPED, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' This changes the input as well: each installed product with an available counterpart
        ''' gets its NewVersion set, whether or not the version differs. The result holds at most
        ''' one entry per name, and the first project wins. For example, if P1 and P2 both have "A"
        ''' and "A" is available at 2, both entries get NewVersion 2, but only P1's entry is
        ''' returned.
        ''' </summary>
        Public Shared Function GetAllSatellitesUpdates(ByVal ProjectsList As List(Of CLS_ProjectInfo)) As List(Of CLS_ProductInfo)
            Try
                Dim ProductsUpdate As List(Of CLS_ProductInfo)
                ProductsUpdate = New List(Of CLS_ProductInfo)
                For Each item In ProjectsList
                    Dim Productos As List(Of CLS_ProductoSatelliteInfo)
                    ' Products are fetched before the Nothing check just below, so a project with
                    ' no product list still triggers this lookup.
                    Productos = CLS_ProductsProcess.GetProducts(item)
                    If item.ProductsListInfo Is Nothing Then Continue For
                    For Each y In item.ProductsListInfo
                        With y
                            Dim DataMatch As CLS_ProductoSatelliteInfo
                            DataMatch = Productos.Find(Function(x)
                                                           Return x.Name = y.Name
                                                       End Function)
                            If DataMatch Is Nothing Then Continue For
                            .NewVersion = DataMatch.Version
                            Dim Added = ProductsUpdate.Find(Function(x)
                                                                Return x.Name = DataMatch.Name
                                                            End Function)
                            If Not Added Is Nothing Then Continue For
                            ProductsUpdate.Add(y)
                        End With
                    Next
                Next
                Return ProductsUpdate
            Catch ex As Exception
                ' Only the original message text is kept in the new exception.
                Throw New Exception(String.Format("Error {0} al GetAllSatellitesUpdates", ex.Message))
            End Try
        End Function


        ''' <summary>
        ''' Bundles the step identifier and the optional text into one response and raises it on the
        ''' callback.
        ''' </summary>
        Public Shared Sub PostCallbackString(ByVal Callback As CLS_BackgroundCallBack, ByVal StepCustom As String, ByVal str As String)
            Callback.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = StepCustom, .StrValue = str})
        End Sub


        ''' <summary>
        ''' Unlike VerifyRequirement, this swallows exceptions and reports through VerifyComplete
        ''' instead. It adds a dependency-rule check on SatelliteName and SatelliteVersion after the
        ''' backup-permission check.
        ''' </summary>
        Public Sub VerifyRequirementInstall(Optional ByVal ListProjectInfo As List(Of CLS_ProjectInfo) = Nothing)
            Me.VerifyComplete = False
            Try
                Dim Process As CLS_Processes
                Process = New CLS_Processes
                Process.CallBack = CallBack
                Process.doBackup = doBackup
                Dim Value As Boolean = Process.CheckConnection
                If Value Then
                    Value = Process.DiskPermission
                    If Value Then
                        If ListProjectInfo Is Nothing Then
                            Value = Process.DiskSpace(Nothing)
                        Else
                            Value = Process.DiskSpace(ListProjectInfo)
                        End If

                        If Not Value Then Exit Sub
                        ' Read right after DiskSpace succeeds, on the assumption that the worker
                        ' computed the size during that check.
                        Me.backupSize = Process.backupSize

                        Value = Process.BackupPermission(ListProjectInfo)
                        If Not Value Then Exit Sub
                        Value = Process.CheckRulesDependencia(SatelliteName, SatelliteVersion)
                        If Not Value Then Exit Sub
                        ' It is cleared at the start of each run, so it is True only when this
                        ' run passes.
                        Me.VerifyComplete = Value
                    End If
                End If
            Catch ex As Exception
                'wrapper Exception
            End Try
        End Sub

        ''' <summary>
        ''' The inner method catches its own exceptions, so the error post here can only come from a
        ''' failing callback post.
        ''' </summary>
        Public Sub VerifyRequirementstInstall()
            Try
                PostCallbackString(CallBack, CLS_ProductIDs.ProcessVerifyRequirements, Nothing)
                VerifyRequirementInstall(Nothing)
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressSTOPPED, Nothing)
            Catch ex As Exception
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressERROR, ex.Message)
            Finally
                PostCallbackString(CallBack, CLS_ProductIDs.ProgressCompleted, Nothing)
            End Try
        End Sub

    End Class
End Namespace

Imports System.IO
Imports System.Threading
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace Classes

    ''' <summary>
    ''' The installer's lists as the lookups read them, and the steps of CLS_Processes that retry a
    ''' download and undo an update or a first installation.
    ''' </summary>
    Partial Public Class CLS_SatelliteInstaller

        ''' <summary>
        ''' The installations found by DownloadSatellite and the install flows (Installations).
        ''' </summary>
        Private ReadOnly Property _InstalationsInfo As List(Of ProductsService.CLS_InstalacionInfo)
            Get
                Return Me.Installations
            End Get
        End Property

        ''' <summary>
        ''' The catalog products handed to the installer (ProductsList), never Nothing.
        ''' </summary>
        Private ReadOnly Property _ProductoSatelliteInfos As List(Of CLS_ProductoSatelliteInfo)
            Get
                Return If(Me.ProductsList, New List(Of CLS_ProductoSatelliteInfo))
            End Get
        End Property

        ''' <summary>
        ''' The catalog products as products to install: each one's NewVersion is the version the
        ''' catalog offers.
        ''' </summary>
        Private Function GetProductsInfo() As List(Of CLS_ProductInfo)
            Dim products As New List(Of CLS_ProductInfo)
            For Each product As CLS_ProductoSatelliteInfo In _ProductoSatelliteInfos
                Dim info As CLS_ProductInfo = CLS_ProductInfo.Convert(product)
                info.NewVersion = product.Version
                products.Add(info)
            Next
            Return products
        End Function

        Partial Public Class CLS_Processes

            ''' <summary>
            ''' How many times DownloadVersion tries before the download step fails.
            ''' </summary>
            Private Const MaxDownloadTries As Integer = 3

#Region "Steps"

            ''' <summary>
            ''' Moves a file into a folder (MoveFiles with the same arguments).
            ''' </summary>
            Private Function MoveTo(ByVal fullName As String, ByVal folder As String, ByVal ValueReturn As Boolean, ByVal deleteOverWrite As Boolean) As Boolean
                Return Me.MoveFiles(fullName, folder, ValueReturn, deleteOverWrite)
            End Function

            ''' <summary>
            ''' Leaves out of files the newest library of each module (GetValidFiles).
            ''' </summary>
            Private Sub FilterFiles(ByRef files As FileInfo())
                Me.GetValidFiles(files)
            End Sub

            ''' <summary>
            ''' Another try of DownloadVersion after a failed or damaged download, until
            ''' MaxDownloadTries tries were made; then the download step ends in error.
            ''' </summary>
            Private Function RestartDownload() As Boolean
                If Me.retryCount >= MaxDownloadTries Then
                    Dim failed As New StatusStep With {
                        .CurrentStep = CLS_Process.StepTypeUpdate.DownloadSatellite,
                        .Status = CLS_Process.StatusStepType._Error,
                        .ProgressAmount = 0,
                        .Message = String.Format("No se pudo descargar la versión {0} del satélite {1} después de {2} intentos.", Me.NewVersion, Me.SatelliteName, Me.retryCount)
                    }
                    Me.SetProgressStatus(failed, failed.Message)
                    Return False
                End If

                Me.retryCount += 1
                Try
                    If File.Exists(Me.PathFile.DownloadFullFileName) Then File.Delete(Me.PathFile.DownloadFullFileName)
                Catch
                    ' A file still in use is overwritten by the next download.
                End Try
                Me._downloadCompletedEvent.Reset()
                Return Me.DownloadVersion()
            End Function

            ''' <summary>
            ''' Undoes an update that stopped at current: the steps done are reverted from current
            ''' down to the first, and the backup of the running version is put back.
            ''' </summary>
            Private Sub RollBackProgress(ByVal current As CLS_Process.StepTypeUpdate)
                Me.WriteOnLog(String.Format("{0}: Revirtiendo la actualización desde el paso {1}", DateTime.Now.ToLocalTime, current))
                Me.CleanProcess(current)
            End Sub

            ''' <summary>
            ''' Undoes an update that failed in the satellite's own setup program (RollBackProgress).
            ''' </summary>
            Private Sub RevertChangesByError(ByVal current As CLS_Process.StepTypeUpdate)
                Me.RollBackProgress(current)
            End Sub

            ''' <summary>
            ''' Undoes an update that stopped before the new files were unpacked: closing the
            ''' running satellite or copying its files (RollBackProgress).
            ''' </summary>
            Private Sub UpdateKillProcess(ByVal current As CLS_Process.StepTypeUpdate)
                Me.RollBackProgress(current)
            End Sub

            ''' <summary>
            ''' Undoes a first installation that stopped at current: the files moved in are taken
            ''' out again and the download is removed. There is no earlier version to put back.
            ''' </summary>
            Private Sub UndoUpdateProgress(ByVal current As CLS_Process.StepTypeUpdate)
                Me.WriteOnLog(String.Format("{0}: Deshaciendo la instalación desde el paso {1}", DateTime.Now.ToLocalTime, current))
                Me.CleanProcessNew(current)
            End Sub

            ''' <summary>
            ''' Undoes a first installation that failed in the satellite's own setup program
            ''' (UndoUpdateProgress).
            ''' </summary>
            Private Sub BackupProcess(ByVal current As CLS_Process.StepTypeUpdate)
                Me.UndoUpdateProgress(current)
            End Sub

            ''' <summary>
            ''' Removes the copy of the previous version's files once the installation is done. The
            ''' compressed backup stays for a later restore.
            ''' </summary>
            Private Sub CancelProcess()
                Try
                    If Directory.Exists(Me.PathFile.BackupSatelliteFullFolderName) Then Directory.Delete(Me.PathFile.BackupSatelliteFullFolderName, True)
                Catch ex As Exception
                    Me.WriteOnLog(String.Format("{0}: No se pudo eliminar la copia de la versión anterior: {1}", DateTime.Now.ToLocalTime, ex.Message))
                End Try
            End Sub

#End Region

            Partial Public Class CLS_PathFiles

                ''' <summary>
                ''' The data-access library of ChkNetCommand, which the satellite AINS installs in
                ''' the program folder.
                ''' </summary>
                Public ReadOnly Property ChkNetCommandDAFile As String
                    Get
                        Return Path.Combine(Me.MainPath, "ChkNetCommandDA.dll")
                    End Get
                End Property

            End Class

        End Class

    End Class

End Namespace

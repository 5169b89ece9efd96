' Drives a satellite install or update by creating a CLS_Processes worker from the product info
' and calling its steps in a fixed order, stopping at the first step that returns False. An update
' first stops the running satellite, saves and compresses the current version, and decides on the
' database backup before unpacking. A new install unpacks and moves files first and decides on the
' backup afterwards. NewInstallSatellites picks between the two by isInstallProcess and brackets
' the work with progress callbacks.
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

    ''' <summary>
    ''' A failed step returns without any signal beyond what the worker reported; installComplete is
    ''' only set at the end, and exceptions are written to the console and swallowed.
    ''' </summary>
    Public Sub UpdateSatellite(ProductInfo As CLS_SatelliteInstaller.CLS_ProductInfo)
        Try
            Dim installerProc As New CLS_SatelliteInstaller.CLS_Processes With {.CallBack = Me.CallBack, .SatelliteName = ProductInfo.Name, .OldVersion = ProductInfo.Version, .NewVersion = ProductInfo.NewVersion, .ProyectInfo = Me.ProyectINFOInstall, .ProcessToPerform = Me.isInstallProcess, .KeepDownloadedFile = True}
            installerProc.Initialize()

            Dim OK As Boolean

            If Not installerProc.FindSatellite(True) Then Return

            ' Added before the download, so the installation info stays in Installations even if a
            ' later step fails.
            Me.Installations.Add(installerProc.InstalacionInfo)

            If Not installerProc.DownloadVersion() Then Return

            ' The running satellite is stopped before the current version is backed up, compressed
            ' and overwritten.
            If Not installerProc.KillProcess() Then Return

            If Not installerProc.BackCurrentVersion Then Return
            OK = installerProc.CompressBackupFiles()
            If Not OK Then Return

            Dim instInfo As CLS_InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(ProductInfo.Name, ProductInfo.NewVersion)

            ' The database backup runs unless the new version has an EXECUTE_AFTER rule, only DLLs
            ' are being updated, or backups are turned off; BackupDB is still called with False
            ' and its result still gates the rest.
            Dim runBackup As Boolean = True
            If Not instInfo.Reglas Is Nothing Then
                If instInfo.Reglas.Any(Function(rule) rule.RuleType = Reglas.EXECUTE_AFTER) Then
                    runBackup = False
                End If
            End If

            If Me.OnlyUpdateDlls Then
                runBackup = False
            End If

            If Not Me.doBackup Then
                runBackup = False
            End If

            OK = installerProc.BackupDB(runBackup)
            If Not OK Then Return


            OK = installerProc.unZipFile()
            If Not OK Then Return

            OK = installerProc.MoveFiles()
            If Not OK Then Return

            If Not Me.OnlyUpdateDlls Then
                ' Skipped for DLL-only updates.
                OK = installerProc.ExecuteCHK()
                If Not OK Then Return
            End If

            ' Any result of RegisterInstallation is ignored, so the run continues to the zip
            ' cleanup regardless.
            installerProc.RegisterInstallation()
            ' Reads this installer's KeepDownloadedFile, not the one set to True on installerProc.
            If Not Me.KeepDownloadedFile Then
                OK = installerProc.DeleteZip()
                If Not OK Then Return
            End If

            ' Every failing step returns earlier, so reaching here means OK is True.
            Me.installComplete = OK
        Catch ex As Exception
            Console.WriteLine(String.Format("NEW SATELLITE INSTALLER - CLS_SatelliteInstaller - InstSatellite - {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as UpdateSatellite minus stopping processes and backing up the current
    ''' version, with files unzipped and moved before the database backup decision.
    ''' </summary>
    Public Sub NewInstallSatellite(ProductInfo As CLS_SatelliteInstaller.CLS_ProductInfo)
        Try

            Dim installerProc As New CLS_SatelliteInstaller.CLS_Processes With {.CallBack = Me.CallBack, .SatelliteName = ProductInfo.Name, .OldVersion = ProductInfo.Version, .NewVersion = ProductInfo.NewVersion, .ProyectInfo = Me.ProyectINFOInstall, .ProcessToPerform = Me.isInstallProcess, .KeepDownloadedFile = True}
            installerProc.Initialize()

            Dim OK As Boolean

            If Not installerProc.FindSatellite(True) Then Return

            Me.Installations.Add(installerProc.InstalacionInfo)

            If Not installerProc.DownloadVersion() Then Return

            If Not installerProc.unZipFile() Then Return

            OK = installerProc.MoveFiles()
            If Not OK Then Return

            Dim instInfo As CLS_InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion(ProductInfo.Name, ProductInfo.NewVersion)

            Dim runBackup As Boolean = True
            If Not instInfo.Reglas Is Nothing Then
                If instInfo.Reglas.Any(Function(rule) rule.RuleType = Reglas.EXECUTE_AFTER) Then
                    runBackup = False
                End If
            End If

            If Me.OnlyUpdateDlls Then
                runBackup = False
            End If

            If Not Me.doBackup Then
                runBackup = False
            End If

            OK = installerProc.BackupDB(runBackup)
            If Not OK Then Return

            If Not Me.OnlyUpdateDlls Then
                OK = installerProc.ExecuteCHK()
                If Not OK Then Return
            End If

            installerProc.RegisterInstallation()

            If Not Me.KeepDownloadedFile Then
                OK = installerProc.DeleteZip()
                If Not OK Then Return
            End If

            Me.installComplete = OK

        Catch ex As Exception
            Console.WriteLine(String.Format("NEW CLS_SatelliteInstaller - InstSatellite - {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' The inner methods catch their own exceptions, so "Updating Menu" is posted even after a
    ''' failed install, and this Catch only sees errors raised outside them, such as from the
    ''' callbacks; Finally posts "Unzipping" again on every path.
    ''' </summary>
    Public Sub NewInstallSatellites(ProductInfo As CLS_SatelliteInstaller.CLS_ProductInfo)
        Try
            PostCallbackString(Me.CallBack, "Unzipping", Nothing)
            If Me.isInstallProcess Then
                NewInstallSatellite(ProductInfo)
            Else
                UpdateSatellite(ProductInfo)
            End If
            PostCallbackString(CallBack, "Updating Menu", Nothing)
        Catch ex As Exception
            PostCallbackString(CallBack, "InstallSatellite", ex.Message)
        Finally
            PostCallbackString(CallBack, "Unzipping", Nothing)
        End Try
    End Sub
End Class
End Namespace

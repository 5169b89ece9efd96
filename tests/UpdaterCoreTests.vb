Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Business.Persistence
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Business.VerifyModules
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Enums
Imports Xunit

''' <summary>
''' CoreFoundation's MinetraUpdaterCore: the installations file and the status it gives modules.
''' </summary>
Public Class UpdaterCoreTests

    <Fact>
    Public Sub InstallationsComeBackFromTheirFileAndAreLookedUpByFolderName()
        ' A new folder under the temp path for each run keeps runs apart, and the Finally block
        ' removes it together with everything written into it.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "updater-" & Guid.NewGuid().ToString("N"))
        Try
            Dim file As New Instances(Path.Combine(folder, Instances.FileName))
            ' Nothing has been saved yet, so reading the installations file gives an empty list
            ' rather than failing.
            Assert.Empty(file.Deserialize())

            Dim chkNet As New Instance With {.License = "SERIAL-1", .NameInstallation = "Norte_41", .FolderPathInstallation = Path.Combine(folder, "CHK.NET"),
                                             .Modules = New List(Of [Module]) From {New [Module] With {.Name = "Nomina", .Version = "1.1", .FilesPath = folder, .ProcessStatus = ProcessStatus.Processed, .UpdateType = UpdateType.User}}}
            chkNet.Modules(0).Executables.Add(New Executable With {.Name = "Nomina", .ExecutableType = ExecutableType.Module})
            file.Save(New List(Of Instance) From {chkNet})

            ' The saved installation is found by LookupName "CHK.NET", the last part of its folder
            ' path, while NameInstallation stays "Norte_41"; Single fails if zero or several
            ' installations match.
            Dim read = file.Deserialize().FindAll(Function(i) i.LookupName.Equals("CHK.NET")).Single()
            Assert.Equal("Norte_41", read.NameInstallation)
            Assert.Equal(ExecutableType.Module, read.Modules(0).Executables(0).ExecutableType)

            Dim products As New CheckUpdateProductsFile(Path.Combine(folder, CheckUpdateProductsFile.FileName), file)
            ' ActivarProcessStatus returns a task, so Result waits for it; "NOMINA" matches the
            ' saved "Nomina" despite the case and gives back its Processed status.
            Assert.Equal(ProcessStatus.Processed, products.ActivarProcessStatus(New [Module] With {.Name = "NOMINA", .FilesPath = folder}).Result)
            ' A module name the file does not hold comes back as Unprocessed.
            Assert.Equal(ProcessStatus.Unprocessed, products.ActivarProcessStatus(New [Module] With {.Name = "Contabilidad", .FilesPath = folder}).Result)
        Finally
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

End Class

Imports LORVAVEX.MINETRA.WinForms.Chk_Net
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports Xunit

''' <summary>
''' The installer's rules that need no server. CLS_Process keeps its step tables in Shared members
''' and CLS_ProductsDLL works in the current directory, so these tests run one after another.
''' </summary>
<CollectionDefinition("Chk_Net installer", DisableParallelization:=True)>
Public Class ChkNetInstallerCollection
End Class

''' <summary>
''' Joins the collection defined above, which has parallel runs turned off.
''' </summary>
<Collection("Chk_Net installer")>
Public Class ChkNetInstallerTests

    <Fact>
    Public Sub UpdateStepsAreTheTenStepsInOrderAndADllOnlyUpdateStartsWithTheCheckDone()
        ' Set before filling the table, so that rows get their status images; the assertions
        ' expect the check row's Estatus to be a byte array.
        CLS_Process.StatusImageCollection = Funciones.GetStatusImages()
        ' With True as first argument, the CHK row comes back at 100 with the finished message.
        ' The call near the end, with False, leaves it at 0.
        Dim steps As DataTable = CLS_Process.FillDefaultStepsUpdate(True, True)

        ' Every StepTypeUpdate value except Wrong, in enum order. The Tarea column must list
        ' exactly these, in the same order; that makes ten rows, as the count below shows.
        Dim expected = [Enum].GetValues(GetType(CLS_Process.StepTypeUpdate)).Cast(Of Integer).Where(Function(s) s <> CLS_Process.StepTypeUpdate.Wrong)
        Assert.Equal(expected, steps.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Tarea"))))

        ' Rows follow the enum order and are indexed from 0, so the CHK row sits at CHK's value
        ' minus one.
        Dim check As DataRow = steps.Rows(CLS_Process.StepTypeUpdate.CHK - 1)
        Assert.Equal(100, check("Valor"))
        Assert.Equal("Chequeo Finalizado", check("Mensaje"))
        ' Every row other than CHK must start at 0.
        Assert.True(steps.Rows.Cast(Of DataRow).Where(Function(r) r IsNot check).All(Function(r) CInt(r("Valor")) = 0))
        Assert.IsType(Of Byte())(check("Estatus"))

        ' The table is Shared: filling it again resets the steps instead of adding rows.
        Assert.Equal(10, CLS_Process.FillDefaultStepsUpdate(False, True).Rows.Count)
        ' ProcessTable is the same Shared table, so the second fill has reset CHK to 0 without
        ' adding rows.
        Assert.Equal(0, CLS_Process.ProcessTable.Rows(CLS_Process.StepTypeUpdate.CHK - 1)("Valor"))
    End Sub

    <Fact>
    Public Sub CheckStepsHaveABackupRowPerProjectAndACheckRowPerProductAndSkipProjectsWithoutProducts()
        ' Name "gisoil " has lower case and a trailing space. The test expects the rows to show
        ' "GISOIL", trimmed and upper-cased, and Proceso to be "GISOIL 2.1".
        Dim withProducts As New CLS_SatelliteInstaller.CLS_ProjectInfo With {.Id = 7, .ConfigurationName = "Norte"}
        withProducts.ProductsListInfo = New List(Of CLS_SatelliteInstaller.CLS_ProductInfo) From {
            New CLS_SatelliteInstaller.CLS_ProductInfo With {.Name = "gisoil ", .NewVersion = "2.1"},
            New CLS_SatelliteInstaller.CLS_ProductInfo With {.Name = "ains", .NewVersion = "1.0"}}
        ' A project with an empty product list. It comes first in the list passed below but must
        ' produce no row at all, not even a backup row.
        Dim withoutProducts As New CLS_SatelliteInstaller.CLS_ProjectInfo With {.Id = 8, .ProductsListInfo = New List(Of CLS_SatelliteInstaller.CLS_ProductInfo)}

        Dim steps As DataTable = CLS_Process.FillDefaultStepsUpdate(New List(Of CLS_SatelliteInstaller.CLS_ProjectInfo) From {withoutProducts, withProducts}, Funciones.GetStatusImages())

        ' Three rows: one BackupDB row for project 7, then one check row for each of its two
        ' products, in list order.
        Assert.Equal(3, steps.Rows.Count)
        Assert.Equal(CInt(CLS_Process.StepTypeUpdate.BackupDB), steps.Rows(0)("Tarea"))
        Assert.Equal({"GISOIL", "AINS"}, steps.Rows.Cast(Of DataRow).Skip(1).Select(Function(r) CStr(r("Producto"))))
        Assert.Equal("GISOIL 2.1", steps.Rows(1)("Proceso"))
        ' Every row carries project 7's Id, which confirms that project 8 added nothing.
        Assert.True(steps.Rows.Cast(Of DataRow).All(Function(r) CInt(r("ProyectoId")) = 7))
    End Sub

    <Fact>
    Public Sub AProjectIsUpdatedOnlyWhenEveryProductCompleted()
        Dim project As New CLS_SatelliteInstaller.CLS_ProjectInfo With {.ProductsListInfo = New List(Of CLS_SatelliteInstaller.CLS_ProductInfo) From {
            New CLS_SatelliteInstaller.CLS_ProductInfo With {.UpdateCompleted = UpdateProcStatus.Completed},
            New CLS_SatelliteInstaller.CLS_ProductInfo With {.UpdateCompleted = UpdateProcStatus.Completed}}}
        ' The project's UpdateCompleted is derived from its products: with both Completed it reads
        ' Completed. CInt is needed because the property is compared as an Integer.
        Assert.Equal(CInt(UpdateProcStatus.Completed), project.UpdateCompleted)

        ' One Failed product is enough to make the project read Failed.
        project.ProductsListInfo(1).UpdateCompleted = UpdateProcStatus.Failed
        Assert.Equal(CInt(UpdateProcStatus.Failed), project.UpdateCompleted)
    End Sub

    <Fact>
    Public Sub AModulesFilesReplaceItsEarlierListAndKeepTheOtherModules()
        ' An empty folder made the current directory, so LoadXML finds no registry file at first
        ' and returns Nothing.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "chknet-dlls-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim previous As String = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = folder
            Assert.Null(CLS_ProductsDLL.LoadXML())

            ' GISOIL 1.0 registers two DLLs, including Shared.dll; AINS 5.2 then registers
            ' Shared.dll as well. GISOIL 2.0 registers only Prod.GISOIL.dll, so GISOIL's whole
            ' earlier list is replaced and Shared.dll stays only under AINS.
            CLS_ProductsDLL.AddFiles("GISOIL", "1.0", {New ProductsService.CLS_ArchivoInfo With {.Nombre = "Prod.GISOIL.dll", .Version = "1.0"},
                                                       New ProductsService.CLS_ArchivoInfo With {.Nombre = "Shared.dll", .Version = "3.0"}})
            CLS_ProductsDLL.AddFiles("AINS", "5.2", {New ProductsService.CLS_ArchivoInfo With {.Nombre = "Shared.dll", .Version = "3.0"}})
            CLS_ProductsDLL.AddFiles("GISOIL", "2.0", {New ProductsService.CLS_ArchivoInfo With {.Nombre = "Prod.GISOIL.dll", .Version = "2.0"}})

            Dim registry = CLS_ProductsDLL.LoadXML()
            ' VersionSatelite is the satellite's version, not the DLL's: Shared.dll shows 5.2, not
            ' 3.0. OrderBy makes the check independent of the order in the file.
            Assert.Equal({"AINS Shared.dll 5.2", "GISOIL Prod.GISOIL.dll 2.0"},
                         registry.Select(Function(s) String.Format("{0} {1} {2}", s.NameSatelite, s.NameDll, s.VersionSatelite)).OrderBy(Function(s) s))
            ' The registry is written under CLS_ProductsDLL.filename in the current directory.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, CLS_ProductsDLL.filename)))
        Finally
            ' Moves the current directory back first, because a folder that is the process's
            ' current directory may not be deletable.
            Environment.CurrentDirectory = previous
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

End Class

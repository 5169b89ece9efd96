Imports System.Data.SqlClient
Imports System.IO
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports Xunit

''' <summary>
''' CoreFoundation's CLS_Project and CLS_SatelliteDAL: the projects list, the connection strings
''' of a project, and, against the SQL Server stand-in, its databases, the copy kept in DbMinetra
''' and the satellites' evaluation and licences.
''' </summary>
<Collection("SQL Server")>
Public Class ChkNetProjectTests

    ''' <summary>
    ''' The SQL Server fixture shared through the "SQL Server" collection; it supplies the port,
    ''' per-database connection strings, the data folder and the database creation used below.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    ''' <summary>
    ''' xUnit passes the collection fixture in through this constructor, so the tests of the
    ''' collection share one server instance and must keep to their own database names.
    ''' </summary>
    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    Private Function Server() As String
        Return "127.0.0.1," & _sql.Server.Port
    End Function

    ''' <summary>
    ''' The three databases share this server and the sa login and differ only by suffix. For
    ''' example, "Norte" gives NorteB for eBook, NorteP for passwords, NorteE for Welravia and the
    ''' ProjectKey "NORTE". Id is always 41, so a test needing two projects changes one of them.
    ''' </summary>
    Private Function Project(ByVal name As String) As CLS_ProjectInfo
        Return New CLS_ProjectInfo With {
            .Id = 41, .ConfigurationName = name, .ProjectKey = name.ToUpper(), .LicenseSerial = "SERIAL-1", .Exe_Version = "5.2.3",
            .EbookServer = Server(), .EbookUser = "sa", .EbookPassword = "sa", .EbookDatabase = name & "B",
            .PasswordServer = Server(), .PasswordUser = "sa", .PasswordPassword = "sa", .PasswordDatabase = name & "P",
            .WelraviaServer = Server(), .WelraviaUser = "sa", .WelraviaPassword = "sa", .WelraviaDatabase = name & "E"}
    End Function

    <Fact>
    Public Sub ProjectsListComesBackFromItsEncryptedFile()
        ' A fresh temp file keeps repeated runs from reading each other's lists, and the Finally
        ' removes it whatever the assertions do.
        Dim file As String = Path.GetTempFileName()
        Try
            Dim bal As New CLS_Project With {.ProjectsFileName = file}
            Dim first = Project("Norte")
            Dim second = Project("Sur")
            ' Both projects start with Id 41 from the helper, so the second is set to 42 to let
            ' the id order check tell them apart.
            second.Id = 42
            bal.SerializeProjects(New List(Of CLS_ProjectInfo) From {first, second})

            ' The name "Norte" is in the object written, so its absence from the file text shows
            ' the list is not stored as readable text.
            Assert.DoesNotContain("Norte", IO.File.ReadAllText(file))
            ' A second CLS_Project reads the file, so the list must come back from the file alone
            ' and not from state kept by the writer.
            Dim read = New CLS_Project With {.ProjectsFileName = file}.DeserializeProjects()
            ' The ids come back in the order they were written, 41 then 42. The second project's
            ' password database and Welravia password also survive the round trip.
            Assert.Equal({41, 42}, read.Select(Function(p) p.Id).ToArray())
            Assert.Equal("Sur", read(1).ConfigurationName)
            Assert.Equal("SurP", read(1).PasswordDatabase)
            Assert.Equal("sa", read(1).WelraviaPassword)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub NoProjectsFileMeansNoProjects()
        ' A GUID name in the temp folder gives a path that does not exist. The missing-file case
        ' must give an empty list, not an exception.
        Dim bal As New CLS_Project With {.ProjectsFileName = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dat")}
        Assert.Empty(bal.DeserializeProjects())
    End Sub

    <Fact>
    Public Sub ConnectionStringsObjectPointsAtTheProjectsThreeDatabases()
        ' Each connection string is parsed back with SqlConnectionStringBuilder, so the checks do
        ' not depend on key order or spelling in the produced text.
        Dim config = New CLS_Project().GetConnectionStringsObject(Project("Centro"))

        Dim system As New SqlConnectionStringBuilder(config.SystemConnectionString)
        Assert.Equal(Server(), system.DataSource)
        Assert.Equal("CentroB", system.InitialCatalog)
        Assert.Equal("sa", system.UserID)
        Assert.Equal("CentroP", New SqlConnectionStringBuilder(config.PassConnectionString).InitialCatalog)
        Assert.Equal("CentroE", New SqlConnectionStringBuilder(config.WelraviaConnectionString).InitialCatalog)
        ' The numeric Id 41 comes out as the string "41" in ProjectCode.
        Assert.Equal("41", config.ProjectCode)
        Assert.Equal("SERIAL-1", config.LicenseSerial)
    End Sub

    <Fact>
    Public Sub ProjectWithoutUserUsesWindowsAuthentication()
        Dim info = Project("Oeste")
        ' Only the password database loses its user. Its connection string must then use
        ' integrated security and carry no user id.
        info.PasswordUser = String.Empty
        Dim pass As New SqlConnectionStringBuilder(New CLS_Project().GetConnectionStringsObject(info).PassConnectionString)
        Assert.True(pass.IntegratedSecurity)
        Assert.Equal(String.Empty, pass.UserID)
    End Sub

    <Fact>
    Public Sub ANewProjectsDatabasesGetTheirObjectsBooksAndVersionAndTakeTheStoresProducts()
        ' A local products service runs on a free port with its own temp data folder, and the
        ' Finally deletes that folder recursively.
        Dim server As New WebServicesStandIn.StandInServer(ChkNetDependencyTests.FreePort(), Path.Combine(Path.GetTempPath(), "chknet-new-" & Guid.NewGuid().ToString("N")))
        Dim settings = ChkNetDependencyTests.ProductsSettings()
        ' The products URL setting, GLOBAL.CONFIG and the signed-in user are process-wide. They
        ' are saved here and put back in the Finally, so later tests see their earlier values.
        Dim previousUrl = settings(ChkNetDependencyTests.ProductsUrlSetting), previousConfig = [GLOBAL].CONFIG, previousUser = [GLOBAL].gUsuario
        Try
            ' One product is seeded, GISOIL with description Campos, and it is the only row the
            ' listing at the end may return.
            File.WriteAllText(Path.Combine(server.DataFolder, "products", "GISOIL.xml"), "<Producto Nombre=""GISOIL"" Descripcion=""Campos"" Exe=""GISOIL.exe""><Version Numero=""2.0.0.0"" Fecha=""2024-01-31""/></Producto>")
            server.Start()
            settings(ChkNetDependencyTests.ProductsUrlSetting) = String.Format("http://127.0.0.1:{0}/ProductsService.asmx", server.Port)
            [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.ID = 1, .Login = "ana"}
            ' A reference to this configuration is kept so that Assert.Same can later show
            ' VerifyProjectDatabases left GLOBAL.CONFIG as it found it.
            Dim open As New LORVAVEX.EVRERA.BusinessLayer.CLS_Config99
            [GLOBAL].CONFIG = open
            ' CreateProject behind the licence gate: the databases are made, then brought up to this version.
            Dim info = Project("Nuevo")
            ' Only empty databases are made here; the objects, books and version checked below
            ' must all come from VerifyProjectDatabases.
            For Each database In {info.EbookDatabase, info.PasswordDatabase, info.WelraviaDatabase}
                _sql.CreateDatabase(database)
            Next
            Dim bal As New CLS_Project
            Assert.True(bal.VerifyProjectDatabases(info))

            ' The version stored in WELRAVIA_PRODUCT_INFO must be the project's Exe_Version, 5.2.3
            ' from the Project helper.
            Assert.Equal("5.2.3", CStr(DataAccess.SqlHelper.ExecuteScalar("SELECT WelraviaVersion FROM WELRAVIA_PRODUCT_INFO", _sql.Server.ConnectionString(info.WelraviaDatabase))))
            ' A positive id for both books shows they were created in the eBook database.
            Dim books As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_Conf_Bloq(_sql.Server.ConnectionString(info.EbookDatabase))
            Assert.True(books.GetBookId("ProductosSatelite") > 0)
            Assert.True(books.GetBookId("EmailTemplate") > 0)
            ' The first progress entry must stand at 100 once verification returns True.
            Assert.Equal(100, bal.ProgressTable(0).Value)
            Assert.Same(open, [GLOBAL].CONFIG)
            ' xCNC100014 on the project: the store's products are taken into it and listed.
            [GLOBAL].CONFIG = bal.GetConnectionStringsObject(info)
            Assert.True(LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_ProductsProcess.UpdateTableProducts(info))
            ' Each row is reduced to "Name|Description", so the single seeded product must give
            ' exactly "GISOIL|Campos".
            Assert.Equal({"GISOIL|Campos"}, LORVAVEX.MINETRA.WinForms.Chk_Net.Classes.CLS_ProductsProcess.getProductos().Rows.Cast(Of DataRow).Select(Function(r) r("Name") & "|" & r("Description")))
        Finally
            [GLOBAL].CONFIG = previousConfig
            [GLOBAL].gUsuario = previousUser
            settings(ChkNetDependencyTests.ProductsUrlSetting) = previousUrl
            server.Stop()
            ' The data folder is deleted recursively only after the server is stopped.
            Directory.Delete(server.DataFolder, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheProjectsBackupWritesAFileForEachOfItsThreeDatabases()
        ' Each test uses its own project name, so the databases it creates on the shared server do
        ' not collide with another test's.
        Dim info = Project("Respaldo")
        For Each database In {info.EbookDatabase, info.PasswordDatabase, info.WelraviaDatabase}
            _sql.CreateDatabase(database)
        Next
        Dim previous = [GLOBAL].CONFIG
        Try
            ' The steps of CHK_NET's backup button (and of F11, over GLOBAL.CONFIG).
            Dim bal As New CLS_Project
            ' The check is given the server, the sa credentials and the three database names
            ' before any backup is taken.
            Assert.True(bal.BackupCanBeDone(Server(), "sa", "sa", info.EbookDatabase, info.PasswordDatabase, info.WelraviaDatabase))
            ' The configuration built for the project is made global and then passed to
            ' BackupProject; the Finally puts the previous configuration back.
            [GLOBAL].CONFIG = bal.GetConnectionStringsObject(info)
            bal.BackupProject([GLOBAL].CONFIG)

            For Each database In {info.EbookDatabase, info.PasswordDatabase, info.WelraviaDatabase}
                ' Each database must leave exactly one file matching "<database>_*.bak" in the
                ' server's data folder, for example one RespaldoB_ file. A second backup of the
                ' same database there would fail Assert.Single.
                Assert.Single(Directory.GetFiles(_sql.Server.DataFolder, database & "_*.bak"))
            Next
            ' Only the date part of the last backup time is compared with today.
            Assert.Equal(Date.Today, DataAccess.SqlHelper.VerifyLastBackup(info.EbookDatabase).Date)
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub ACopiedProjectsDatabasesHoldTheSourceProjectsRows()
        Dim source = Project("Origen")
        Dim copy = Project("Copia")
        ' CopyProject first asks the licence service for one more project, which it refuses; the
        ' test begins behind that gate, with the copy CopyProject then makes of each database.
        Dim copyDatabase = GetType(CLS_Project).GetMethod("CopyDatabase", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        ' Each tuple holds the kind of database, the source and copy names, an insert that puts
        ' "Origen" into a table of that kind, and the select that reads it back.
        For Each part In {("eBook", source.EbookDatabase, copy.EbookDatabase, "INSERT INTO CONF_BLOQ (NOMBRE) VALUES ('Origen')", "SELECT NOMBRE FROM CONF_BLOQ"),
                          ("Pass", source.PasswordDatabase, copy.PasswordDatabase, "INSERT INTO USUARIO (CVEUSU, LOGIN) VALUES ('OR', 'Origen')", "SELECT LOGIN FROM USUARIO"),
                          ("Welravia", source.WelraviaDatabase, copy.WelraviaDatabase, "INSERT INTO CONFIG99 (ClientName) VALUES ('Origen')", "SELECT ClientName FROM CONFIG99")}
            ' CreateProjectDatabase builds the source database of the given kind and returns its
            ' connection string, which the insert then runs against.
            DataAccess.SqlHelper.ExecuteNonQuery(part.Item4, _sql.CreateProjectDatabase(part.Item2, part.Item1))
            ' The arguments go in this order: the source connection string, the target server,
            ' user, password, and the target database name.
            copyDatabase.Invoke(Nothing, {_sql.Server.ConnectionString(part.Item2), Server(), "sa", "sa", part.Item3})
            ' Finding "Origen" in the copy shows the rows are copied, not only the schema.
            Assert.Equal("Origen", CStr(DataAccess.SqlHelper.ExecuteScalar(part.Item5, _sql.Server.ConnectionString(part.Item3))))
        Next
    End Sub

    <Fact>
    Public Sub VerifyingAnOlderProjectGivesItsGroupMembershipsTheirIds()
        Dim info = Project("Antiguo")
        _sql.CreateDatabase(info.EbookDatabase)
        _sql.CreateDatabase(info.WelraviaDatabase)
        Dim pass = _sql.CreateDatabase(info.PasswordDatabase)
        ' The password database gets only an older CG_USUARIOS_GRUPO with no Id column and one
        ' membership: user 4 in group 3.
        DataAccess.SqlHelper.ExecuteNonQuery("CREATE TABLE CG_USUARIOS_GRUPO (Group_Id INT NULL, User_Id INT NULL, Status INT NULL, Create_Date DATETIME NULL, " &
                                             "Create_User INT NULL, INICPW NVARCHAR(20) NULL, GRP_CVE NVARCHAR(50) NULL, LICENCIA NVARCHAR(100) NULL); " &
                                             "INSERT INTO CG_USUARIOS_GRUPO (Group_Id, User_Id, Status) VALUES (3, 4, 0)", pass)

        Dim previousUser = [GLOBAL].gUsuario
        [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.ID = 1, .Login = "ana"}
        Try
            ' Verification runs with a signed-in user, who is set only for this call and restored
            ' in the Finally.
            Assert.True(New CLS_Project().VerifyProjectDatabases(info))
        Finally
            [GLOBAL].gUsuario = previousUser
        End Try

        ' User 4 must still have exactly one membership, now with Id 1 and group 3 kept. The group
        ' id is widened to Long so both values compare in one array.
        Dim membership = Assert.Single(New LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer.CLS_User(pass).GetGroupsForUser(4))
        Assert.Equal({1L, 3L}, {membership.Id, CLng(membership.GroupId)})
    End Sub

    <Fact>
    Public Sub MissingDatabaseIsNamedWhenTheConnectionsAreChecked()
        Dim info = Project("Falta")
        ' Only the eBook database exists, so the check must throw, and its message must name the
        ' password database FaltaP.
        _sql.CreateDatabase(info.EbookDatabase)
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New CLS_Project().VerifyConnectionToProjectDatabases(info))
        Assert.Contains("FaltaP", ex.Message)
    End Sub

    <Fact>
    Public Sub ProjectKeptInDbMinetraIsUpdatedInPlaceAndReadBackDecrypted()
        ' The DbMinetra settings in CONFIG_CORP are pointed at this database before anything is
        ' saved.
        Dim dbMinetra = _sql.CreateProjectDatabase("MinetraLocal", "DbMinetra")
        [GLOBAL].CONFIG_CORP.DbMinetraServer = Server()
        [GLOBAL].CONFIG_CORP.DbMinetraUser = "sa"
        [GLOBAL].CONFIG_CORP.DbMinetraPassword = "sa"
        [GLOBAL].CONFIG_CORP.DbMinetraDataBase = "MinetraLocal"

        Dim bal As New CLS_Project
        Dim info = Project("Local")
        ' The first save returns the row's id. Saving the same project again after changing its
        ' eBook database must return that id, so the row is updated and no second row is added.
        Dim id = bal.SaveProjectsLocal(info, "SERIAL-1")
        info.EbookDatabase = "LocalB2"
        Assert.Equal(id, bal.SaveProjectsLocal(info, "SERIAL-1"))

        ' Read straight from ARK_PROYECTOS, the single row does not hold the plain "LocalB2".
        ' GetProjects still returns "LocalB2" along with Id 41 and the saved id as Consecutivo.
        Dim stored = DataAccess.SqlHelper.ExecuteDatatable("SELECT EBOOKDATABASE FROM ARK_PROYECTOS", dbMinetra)
        Assert.Equal(1, stored.Rows.Count)
        Assert.NotEqual("LocalB2", CStr(stored.Rows(0)(0)))

        Dim read = bal.GetProjects("SERIAL-1").Single()
        Assert.Equal(41, read.Id)
        Assert.Equal(id, read.Consecutivo)
        Assert.Equal("LocalB2", read.EbookDatabase)
        Assert.Equal("Local", read.ConfigurationName)
    End Sub

    <Fact>
    Public Sub UnregisteringASatelliteDoesNotRestartItsEvaluation()
        ' The satellites are kept in a fresh database of the eBook kind.
        Dim satellites As New CLS_SatelliteDAL With {.ConnectionString = _sql.CreateProjectDatabase("SatellitesB", "eBook")}
        ' Registering without a date gives an expiration date of today.
        Assert.True(satellites.RegisterSatellite("Nomina", "1.0"))
        Assert.Equal(Date.Today, satellites.GetSatellite("NOMINA").ExpirationDate)

        Dim expired As Date = Date.Today.AddDays(-30)
        ' Registering again with a date 30 days back moves the expiration to that date.
        satellites.RegisterSatellite("Nomina", "1.0", expired)
        ' Names match regardless of case: the satellite was registered as "Nomina", read as
        ' "NOMINA" and removed as "nomina".
        Assert.True(satellites.UnRegisterSatellite("nomina"))
        Assert.Null(satellites.GetSatellite("Nomina"))
        Assert.Empty(satellites.GetSatellites())

        ' After removal, registering again restores the earlier expired date rather than today. It
        ' takes the new version 1.1 and leaves the licence disabled.
        Assert.True(satellites.RegisterSatellite("Nomina", "1.1"))
        Dim again = satellites.GetSatellite("Nomina")
        Assert.Equal(expired, again.ExpirationDate)
        Assert.Equal("1.1", again.Version)
        Assert.False(again.LicenseEnabled)
    End Sub

    <Fact>
    Public Sub ASatelliteTenDaysPastItsEvaluationWithoutKeyCountsItsWarningsAndIsRefusedOnTheFourth()
        ' Three process-wide globals are saved and restored in the Finally.
        Dim previousConfig = [GLOBAL].CONFIG, previousCorp = [GLOBAL].CONFIG_CORP, previousUser = [GLOBAL].gUsuario
        Try
            ' The expiration checks below run with GLOBAL.CONFIG holding two fresh databases, one
            ' eBook and one Welravia.
            [GLOBAL].CONFIG = New LORVAVEX.EVRERA.BusinessLayer.CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LicencesB", "eBook"),
                                                                                  .WelraviaConnectionString = _sql.CreateProjectDatabase("LicencesE", "Welravia")}
            [GLOBAL].CONFIG_CORP = New LORVAVEX.EVRERA.BusinessLayer.CLS_ConfigCorp("ConfigCorp")
            [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.ID = 7, .Login = "ana"}
            Dim satellites As New CLS_SatelliteBAL
            ' NOMINA expired 11 days ago with no key. ALMACEN expired 30 days ago but is given a
            ' serial key.
            satellites.RegisterSatellite("Nomina", "1.0", Date.Today.AddDays(-11))
            satellites.RegisterSatellite("Almacen", "1.0", Date.Today.AddDays(-30))
            satellites.RegisterSatelliteSerialKey("ALMACEN", "SERIE-1")
            Dim warning = "Su licencia de la aplicacion NOMINA ha vencido, por favor actualice la licencia."
            Dim log As New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora
            ' Two warnings with the exact expired-licence text are pushed first, so the next check
            ' counts as the third attempt.
            For attempt = 1 To 2
                log.PushBitacora([GLOBAL].gUsuario, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Warning, warning)
            Next

            ' The texts collected by MessageBoxes during this block must be exactly the one
            ' attempt message.
            Using boxes As New MessageBoxes()
                ' The third warning still passes, and tells the user which attempt it is.
                Assert.True(satellites.VerifyProductExpiration("NOMINA"))
                Assert.Equal({"Su 3 intento(s) de 3 em uso."}, boxes.Texts)
            End Using
            ' The next check refuses. Four warnings with that text are then counted from 11 days
            ' back to now: the two pushed above plus one from each check.
            Assert.False(satellites.VerifyProductExpiration("NOMINA"))
            Assert.Equal(4, log.GetBitacora(Date.Today.AddDays(-11), Now, LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Warning, warning).Count)
            ' A satellite with a serial key is not stopped here, however old its evaluation.
            Assert.True(satellites.VerifyProductExpiration("Almacen"))
        Finally
            [GLOBAL].CONFIG = previousConfig
            [GLOBAL].CONFIG_CORP = previousCorp
            [GLOBAL].gUsuario = previousUser
        End Try
    End Sub

    <Fact>
    Public Sub TheUsersOfAProjectAreListedWithThoseOfNoActiveGroupBlocked()
        Dim info = Project("Bloqueo")
        Dim pass = _sql.CreateProjectDatabase(info.PasswordDatabase, "Pass")
        Dim users As New LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.BusinessLayer.CLS_User(pass)
        ' Two admin users are created, with initials AR and LP.
        users.CreateAdminUser("Ana Ruiz", "AR", "ana@example.org", "ana", "clave-1")
        users.CreateAdminUser("Luis Pérez", "LP", "luis@example.org", "luis", "clave-2")
        ' Status 1 is set only on LP's group membership, matched by INICPW. The final assertion
        ' expects LP, and only LP, to be listed as blocked.
        DataAccess.SqlHelper.ExecuteNonQuery("UPDATE CG_USUARIOS_GRUPO SET Status = 1 WHERE INICPW = 'LP'", pass)
        ' The form runs with serial key SERIAL-1, and its message boxes are collected for the
        ' duration of the block.
        Using boxes As New MessageBoxes(), form As New LORVAVEX.MINETRA.WinForms.Chk_Net.Forms.xCNC260010 With {
            .LicenseInfo = New CLS_LicenseInfo With {.SerialKey = "SERIAL-1"}, .LicenseServiceProxy = New CLS_LicenseServiceProxy()}
            form.Show()
            ' The licence service stand-in gives no projects: the licence's project is put in the list as it would.
            Dim projects = CType(form.Controls.Find("ProjectsGridControl", True).Single(), DevExpress.XtraGrid.GridControl)
            ' The projects grid gets the one project, and row 0 is focused so that the Users
            ' button acts on it.
            projects.DataSource = New List(Of CLS_ProjectInfo) From {info}
            CType(projects.MainView, DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = 0
            CType(form.Controls.Find("UsersSimpleButton", True).Single(), System.Windows.Forms.Button).PerformClick()

            Dim listed = CType(CType(form.Controls.Find("UsersGridControl", True).Single(), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            ' Each row is reduced to "Initials Login Bloqueado", in order: AR not blocked, then LP
            ' blocked.
            Assert.Equal({"AR ana False", "LP luis True"}, listed.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("Initials"), r("Login"), r("Bloqueado"))))
        End Using
    End Sub

End Class

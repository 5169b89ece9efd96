Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Layout
Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Imports Xunit

''' <summary>
''' CHK_NET's product windows over a project whose databases the schema scripts made, with the
''' store of the web-services stand-in: the product information window (xCNC100014) the content
''' check opens, its satellites store cards, and the update wizard.
''' </summary>
<Collection("SQL Server")>
Public Class ChkNetManagerTests
    Implements IClassFixture(Of StandInFixture)

    ''' <summary>
    ''' Comes from the "SQL Server" collection.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture
    Private ReadOnly _web As StandInFixture

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor runs before every test.
    ''' </summary>
    Public Sub New(ByVal sql As SqlServerFixture, ByVal web As StandInFixture)
        _sql = sql
        _web = web
        ' Deletes every product file the store holds, so each test sees only the versions it adds
        ' with Store.
        For Each product In Directory.GetFiles(Path.Combine(web.Server.DataFolder, "products"), "*.xml")
            File.Delete(product)
        Next
    End Sub

    <Fact>
    Public Sub ANewVersionInTheStoreReachesItsCard()
        ' Using with several resources disposes them in reverse order. The form closes first, then
        ' ChkNetProject restores the globals the form relied on.
        Using project As New ChkNetProject(_sql, "Versions"), form As New xCNC100014 With {.Project = project.Info, .LicenseServiceProxy = New CLS_LicenseServiceProxy}
            _web.Store("GISOIL", "2.0.0.0")
            CLS_ProductsProcess.UpdateTableProducts(project.Info)
            form.Show()
            Dim store = Member(Of DownloadSatellitesXtraUserControl)(form, "DownloadSatellitesXtraUserControl1")
            store.LoadData()
            _web.Store("GISOIL", "2.1.0.0")

            Assert.True(CLS_ProductsProcess.UpdateVersionsTableProducts(project.Info))
            store.LoadData()
            Dim cards = Member(Of LayoutView)(store, "LayoutView_prodotti_downl")
            ' Assert.Single over the card indexes also requires exactly one card, so the new
            ' version updates the card instead of adding one.
            Assert.Equal("2.1.0.0", cards.GetRowCellValue(Assert.Single(Enumerable.Range(0, cards.RowCount)), "Release_Date"))
        End Using
    End Sub

    <Fact>
    Public Sub TheStoreShowsACardPerProductWhoseButtonsInstallActivateAndUninstall()
        Using project As New ChkNetProject(_sql, "Store"), boxes As New MessageBoxes With {.Answer = DialogResult.Yes},
              form As New xCNC100014 With {.Project = project.Info, .LicenseServiceProxy = New CLS_LicenseServiceProxy}
            _web.Store("GISOIL", "2.0.0.0")
            _web.Store("AINS", "1.0.0.0")
            ' Only GISOIL is marked paid; AINS stays free.
            _web.Server.SetPaid("GISOIL")
            CLS_ProductsProcess.UpdateTableProducts(project.Info)
            form.Show()
            ' Calls the protected OnActivated through reflection, so the form's activation
            ' handlers run before the cards are loaded.
            GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
            Dim store = Member(Of DownloadSatellitesXtraUserControl)(form, "DownloadSatellitesXtraUserControl1")
            store.LoadData()
            Dim cards = Member(Of LayoutView)(store, "LayoutView_prodotti_downl")
            ' Cards come in name order, so card 1 is GISOIL, the paid product that the
            ' double-click and the links below act on.
            Assert.Equal({"AINS", "GISOIL"}, Enumerable.Range(0, cards.RowCount).Select(Function(card) CStr(cards.GetRowCellValue(card, "Name"))))

            ' Install: as an evaluation (no serial), the installer's pages follow one another to the end.
            Dim installer = Function(d As xCNC270010) Member(Of DevExpress.XtraWizard.WizardControl)(d, "wzd")
            Dim lastPage As Integer
            ' The handlers are registered before the double-click, because that click opens the
            ' dialogs modally and this thread stays blocked until they close.
            Dialogs.WhenShown(Of xCNC250010)(Function(d) True, Sub(d) Dialogs.Click(d, "AcceptSimpleButton"))
            Dialogs.WhenShown(Of xCNC270010)(Function(d) True, Sub(d) NextButton(installer(d)).PerformClick())
            ' Records the page index the installer had reached when it handled page 3; the test
            ' then checks that the last page reached is 3.
            Dialogs.WhenShown(Of xCNC270010)(Function(d) installer(d).SelectedPageIndex = 3, Sub(d)
                                                                                              lastPage = installer(d).SelectedPageIndex
                                                                                              NextButton(installer(d)).PerformClick()
                                                                                          End Sub)
            ' Focuses GISOIL's card, since the double-click acts on the focused card.
            cards.FocusedRowHandle = 1
            ' If a dialog stops answering, the timer closes the installer windows after 30
            ' seconds. Disposing it at End Using stops it once the click returns in time.
            Using Guard()
                ' Reads the delegate held as DoubleClickEvent and invokes it with the view as
                ' sender. This runs the handlers that a real double-click on the focused card
                ' would run.
                Member(Of EventHandler)(cards, "DoubleClickEvent").Invoke(cards, EventArgs.Empty)
            End Using
            Assert.Equal(3, lastPage)

            ' Activate asks for the satellite's serial; uninstall removes the satellite.
            Call New CLS_SatelliteBAL().RegisterSatellite("GISOIL", "2.0.0.0")
            Dim asked As String = Nothing
            Dialogs.WhenShown(Of xCNC240010)(Function(d) True, Sub(d)
                                                                asked = d.ProgramCode
                                                                d.Close()
                                                            End Sub)
            ' Card 1's activate link must open the serial dialog for GISOIL; the handler only
            ' records the ProgramCode and closes it.
            ClickLink(store, 1, "LayoutViewColumn_downloadable")
            Assert.Equal("GISOIL", asked)
            ' The uninstall link is answered Yes by the message boxes; the satellite must then be
            ' gone from the project.
            ClickLink(store, 1, "LayoutViewColumn_documento")
            Assert.Contains("El satelite se desinstalo correctamente.", boxes.Texts)
            Assert.Null(New CLS_SatelliteBAL().GetSatellite("GISOIL"))
        End Using
    End Sub

    <Fact>
    Public Sub TheUpdateWizardChecksAPaidProductsUpdateAndStartsItsSteps()
        Using project As New ChkNetProject(_sql, "Update"), boxes As New MessageBoxes With {.Answer = DialogResult.Yes},
              wizard As New xCNC280010 With {.ProyectInfo = project.Info, .SatelliteName = "GISOIL", .SatelliteVersion = "2.1.0.0", .oldVersion = "2.0.0.0"}
            _web.Store("GISOIL", "2.0.0.0")
            _web.Store("GISOIL", "2.1.0.0")
            _web.Server.SetPaid("GISOIL")
            Call New CLS_SatelliteBAL().RegisterSatellite("GISOIL", "2.0.0.0")
            Dim pages = Member(Of DevExpress.XtraWizard.WizardControl)(wizard, "WizardControl1")
            Dim installer = Member(Of CLS_SatelliteInstaller)(wizard, "objInstall")
            ' On the wizard's first showing, presses Next to start the checks.
            Dialogs.WhenShown(Of xCNC280010)(Function(d) True, Sub(d) NextButton(pages).PerformClick())
            ' Mono ignores Close while a message box the steps show has the wizard disabled.
            Dialogs.WhenShown(Of xCNC280010)(Function(d) pages.SelectedPageIndex = 2 AndAlso Not installer.CallBack.ThreadToRun.IsAlive AndAlso d.Enabled, Sub(d) d.Close())
            Using Guard()
                ' ShowDialog blocks until a handler closes the wizard; Guard closes it after 30
                ' seconds if the steps hang.
                wizard.ShowDialog()
            End Using

            ' The Dependence step must have exactly one row, and its message must report success.
            Dim verified = Member(Of DataTable)(wizard, "dtVerifySteps").Select("CurrentStep = " & CInt(CLS_Process.VerifySteps.Dependence))
            Assert.Equal("Las Dependencias han sido identificadas correctamente...", Assert.Single(verified)("Message"))
            ' Ten update steps must have started (CurrentStep above 0), the same ten that
            ' FillDefaultStepsUpdate builds in the installer tests.
            Assert.Equal(10, Member(Of DataTable)(wizard, "dtUpdateSteps").Select("CurrentStep > 0").Length)
        End Using
    End Sub

    <Fact>
    Public Sub TheInstallStepsPutAPackageInTheProgramFolderAndAnUpdateReplacesItOrIsUndone()
        ' Each package writes these two files into the program folder, and their text is the
        ' version. Reading them tells which version is in place. Finally deletes them.
        Dim program = Path.Combine(Application.StartupPath, "PLANTA.exe")
        Dim library = Path.Combine(Application.StartupPath, "Prod.PLANTA.dll")
        Using project As New ChkNetProject(_sql, "Installs")
            ' Four versions of PLANTA in the store, three of them with a setup rule given as the
            ' third argument.
            _web.Store("PLANTA", "1.0.0.0", "execlooks -f")
            _web.Store("PLANTA", "1.1.0.0", "execlooks -f")
            _web.Store("PLANTA", "1.2.0.0")
            _web.Store("PLANTA", "1.3.0.0", "ChkNetCommand.exe -v")
            ' The steps of CLS_SatelliteInstaller's install and update, behind FindSatellite's internet check.
            Dim steps = Function(oldVersion As String, newVersion As String, install As Boolean)
                            Dim run As New CLS_SatelliteInstaller.CLS_Processes With {.SatelliteName = "PLANTA", .OldVersion = oldVersion, .NewVersion = newVersion,
                                                                                      .ProyectInfo = project.Info, .ProcessToPerform = install, .KeepDownloadedFile = True}
                            run.Initialize()
                            run.InstalacionInfo = CLS_ProductsProcess.GetURLBySatelliteVersion("PLANTA", newVersion)
                            Return run
                        End Function
            ' An update's steps before its setup step, in CLS_SatelliteInstaller.UpdateSatellite's order.
            Dim beforeSetup = Function(run As CLS_SatelliteInstaller.CLS_Processes) run.DownloadVersion() AndAlso run.KillProcess() AndAlso run.BackCurrentVersion() AndAlso
                                  run.CompressBackupFiles() AndAlso run.BackupDB(False) AndAlso run.unZipFile() AndAlso run.MoveFiles()
            Try
                ' On a new thread, as the installer runs them (CLS_BackgroundCallBack.RunMethod): the download waits
                ' for its completion event, which reaches a thread without a synchronization context.
                Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
                ' A failure inside a plain thread would not fail the test. So the exception is
                ' captured and rethrown on the test thread, with its stack trace kept.
                Dim worker As New Threading.Thread(Sub()
                                                       Try
                                                           Dim install = steps("", "1.0.0.0", True)
                                                           ' An install runs a shorter sequence than an update:
                                                           ' download, unzip, move files, back up the database,
                                                           ' then the setup step. It does not kill processes or
                                                           ' back up a current version.
                                                           Assert.True(install.DownloadVersion() AndAlso install.unZipFile() AndAlso install.MoveFiles() AndAlso install.BackupDB(False) AndAlso install.ExecuteCHK())
                                                           Assert.Equal({"1.0.0.0", "1.0.0.0"}, {File.ReadAllText(program), File.ReadAllText(library)})

                                                           Dim update = steps("1.0.0.0", "1.1.0.0", False)
                                                           Assert.True(beforeSetup(update) AndAlso update.ExecuteCHK())
                                                           Assert.Equal({"1.1.0.0", "1.1.0.0"}, {File.ReadAllText(program), File.ReadAllText(library)})

                                                           ' 1.2.0.0 has no setup rule: its setup step fails and the update is undone from the backup.
                                                           Dim failed = steps("1.1.0.0", "1.2.0.0", False)
                                                           Assert.True(beforeSetup(failed))
                                                           Assert.False(failed.ExecuteCHK())
                                                           Assert.Equal({"1.1.0.0", "1.1.0.0"}, {File.ReadAllText(program), File.ReadAllText(library)})

                                                           ' 1.3.0.0's setup rule is the project command tool, which verifies the project's databases.
                                                           Dim verified = steps("1.1.0.0", "1.3.0.0", False)
                                                           Assert.True(beforeSetup(verified) AndAlso verified.ExecuteCHK())
                                                           Assert.Equal({"1.3.0.0", "1.3.0.0"}, {File.ReadAllText(program), File.ReadAllText(library)})

                                                           ' An undo that finds no backup of the running version says so in the update's log.
                                                           Dim noBackup = steps("1.3.0.0", "1.2.0.0", False)
                                                           Assert.True(beforeSetup(noBackup))
                                                           ' Deletes the backups this update just made, before
                                                           ' the setup step runs. The undo then finds no backup
                                                           ' and must report that in the log.
                                                           For Each zip In Directory.GetFiles(Path.Combine(Application.StartupPath, "Downloads", "Backup"), "Backup_PLANTA_*")
                                                               File.Delete(zip)
                                                           Next
                                                           Assert.False(noBackup.ExecuteCHK())
                                                           ' PathFile is read through reflection as an Object,
                                                           ' and LogFullFileName is resolved on it by late
                                                           ' binding.
                                                           Assert.Contains("RestoreBackup: The backup file was not found.", File.ReadAllText(Member(Of Object)(noBackup, "PathFile").LogFullFileName))
                                                       Catch ex As Exception
                                                           failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                                       End Try
                                                   End Sub)
                worker.Start()
                worker.Join()
                ' Rethrows only when the worker recorded an exception.
                failure?.Throw()
            Finally
                ' Cleans up downloads kept under the user's application data folder, backups under
                ' the startup folder and both program files. A folder that does not exist
                ' contributes an empty array instead of throwing.
                Dim downloads = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Lorvavex", "Downloads", "Versions")
                Dim backups = Path.Combine(Application.StartupPath, "Downloads", "Backup")
                For Each leftover In {program, library}.Concat(If(Directory.Exists(downloads), Directory.GetFiles(downloads, "PLANTA_*"), {})).
                                     Concat(If(Directory.Exists(backups), Directory.GetFiles(backups, "Backup_PLANTA_*"), {}))
                    File.Delete(leftover)
                Next
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheProductStatusPageShowsEachProjectWithItsProductsLicenceGradeAndVersion()
        ' Both globals are process-wide; Finally puts them back.
        Dim previousCorp = [GLOBAL].CONFIG_CORP, previousFlag = [GLOBAL].ConnectionExistsDbMinetra
        Using project As New ChkNetProject(_sql, "Status"), boxes As New MessageBoxes(), host As New Form(), page As New UpdateProductsXtraUserControl()
            Try
                ' A second database, of the DbMinetra kind, on the project's server. CONFIG_CORP
                ' points at it, so product records are saved and read there.
                _sql.CreateProjectDatabase("StatusM", "DbMinetra")
                [GLOBAL].CONFIG_CORP = New LORVAVEX.EVRERA.BusinessLayer.CLS_ConfigCorp("ConfigCorp") With {.DbMinetraServer = project.Info.EbookServer, .DbMinetraUser = "sa", .DbMinetraPassword = "sa", .DbMinetraDataBase = "StatusM"}
                [GLOBAL].ConnectionExistsDbMinetra = LORVAVEX.CLS_ENUMERATORS.eBoolean.True
                ' Changes the CONFIG that ChkNetProject installed. Its Dispose brings back the
                ' earlier CONFIG, so no separate restore is needed.
                [GLOBAL].CONFIG.LicenseSerial = "LIC-1"
                _web.Store("GISOIL", "2.0.0.0")
                _web.Store("GISOIL", "2.1.0.0")
                _web.Store("AINS", "1.0.0.0")
                ' Two projects of the licence, and the products the store's install wrote for each.
                Call New CLS_Project().SaveProjectsLocal(project.Info, "LIC-1")
                Call New CLS_Project().SaveProjectsLocal(New CLS_ProjectInfo With {.Id = 8, .ConfigurationName = "Norte", .ProjectName = "Norte"}, "LIC-1")
                Dim products As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ProductoSatelliteBAL()
                ' Saves a product record by name for one project, with an expiration date the
                ' given number of days from now. A negative number gives an expired product.
                Dim install = Sub(projectId As Integer, name As String, version As String, days As Integer) products.SaveByNameDbMinetra(
                    New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo With {.Name = name, .Description = name & " suite", .Version = version, .ExpirationDate = Date.Now.AddDays(days)}, projectId)
                install(7, "GISOIL", "2.0.0.0", 120)
                install(7, "AINS", "1.0.0.0", -1)
                ' A product that the store no longer lists is marked to add, and the pass goes on.
                install(7, "TOPO", "1.0.0.0", 120)
                install(8, "GISOIL", "2.0.0.0", 30)
                ' A second save of GISOIL for project 8, with a newer version. The expected output
                ' has one GISOIL row for project 8, so saving by name replaces the earlier record.
                install(8, "GISOIL", "2.1.0.0", 30)

                host.Controls.Add(page)
                host.Show()
                page.LoadDataControl()
                Dim grid = Member(Of DevExpress.XtraGrid.GridControl)(page, "GridControl_Proyects")
                Dim waited = Stopwatch.StartNew()
                ' Pumps messages for at most 20 seconds until the page, which loads in the
                ' background, binds its grid.
                Do While grid.DataSource Is Nothing AndAlso waited.Elapsed.TotalSeconds < 20
                    Application.DoEvents()
                Loop
                ' The load must have shown no message box.
                Assert.Empty(boxes.Texts)
                Dim shown = Function(projectId As Integer) CType(grid.DataSource, DataTable).Select("ProjectId = " & projectId).Single()
                ' Each project's products are the child rows of the RelacionProyecto_Satelite
                ' relation, shown as short name, product name, licence status and version codes.
                Dim rows = Function(projectId As Integer) shown(projectId).GetChildRows("RelacionProyecto_Satelite").Select(Function(r) String.Join(" ", r("NombreCorto"), r("ProductName"), r("StatusLicense"), r("CurrentVersion")))
                Assert.Equal({"AINS AINS suite 3 2", "GISOIL GISOIL suite 1 4", "TOPO TOPO suite 1 4"}, rows(7))
                Assert.Equal({"GISOIL GISOIL suite 2 2"}, rows(8))
                Assert.Equal({3, 4}, {shown(7)("StatusProduct"), shown(7)("CurrentVersionProduct")})
                Assert.Equal({0, 2}, {shown(8)("StatusProduct"), shown(8)("CurrentVersionProduct")})
            Finally
                [GLOBAL].CONFIG_CORP = previousCorp
                [GLOBAL].ConnectionExistsDbMinetra = previousFlag
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Closes, after half a minute, the installer's windows a test left open, so that a job that
    ''' breaks fails instead of waiting.
    ''' </summary>
    Private Shared Function Guard() As Timer
        ' A WinForms timer ticks on this thread's message loop, which the modal dialogs keep
        ' pumping. The caller's Using disposes it when the guarded call returns in time.
        Dim timer As New Timer With {.Interval = 30000}
        AddHandler timer.Tick, AddressOf CloseInstallerWindows
        timer.Start()
        Return timer
    End Function

    Private Shared Sub CloseInstallerWindows(ByVal sender As Object, ByVal e As EventArgs)
        ' Stops first so that the windows are closed only once.
        CType(sender, Timer).Stop()
        ' ToList takes a copy, because closing a form changes Application.OpenForms while it is
        ' being enumerated.
        For Each window In Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is xCNC250010 OrElse TypeOf f Is xCNC270010 OrElse TypeOf f Is xCNC280010).ToList()
            window.Close()
        Next
    End Sub

    ''' <summary>The Next (or Finish) button of a wizard.</summary>
    Private Shared Function NextButton(ByVal wizard As DevExpress.XtraWizard.WizardControl) As Button
        ' The wizard's buttons sit in its only FlowLayoutPanel, and Next is the second of them, at
        ' index 1. Single throws if the layout holds no panel or more than one.
        Return wizard.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().ElementAt(1)
    End Function

    Private Shared Function Grid(ByVal store As DownloadSatellitesXtraUserControl) As DataGridView
        ' The cards' cells are reached through the only DataGridView inside the grid control.
        Return Member(Of DevExpress.XtraGrid.GridControl)(store, "GridControl_prodotti_downl").Controls.OfType(Of DataGridView)().Single()
    End Function

    ''' <summary>Clicks the link of a card (a row of the card view's grid) in the column of that name.</summary>
    Private Shared Sub ClickLink(ByVal store As DownloadSatellitesXtraUserControl, ByVal card As Integer, ByVal column As String)
        Dim cells = Grid(store)
        ' The card number is used as the row index. Calling the protected OnCellContentClick runs
        ' the same handlers a click on that cell would.
        Raise(cells, "OnCellContentClick", New DataGridViewCellEventArgs(cells.Columns(column).Index, card))
    End Sub

    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' GetMethod matches the parameter type exactly to e's runtime type, so e must be of the
        ' exact type the On method takes.
        control.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    Friend Shared Function Member(Of T)(ByVal owner As Object, ByVal Name As String) As T
        ' DeclaredOnly, together with the walk through base types, finds private members declared
        ' on a base class, which a lookup on the derived type alone does not return.
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim type = owner.GetType()
        Do While type IsNot Nothing
            ' At each level a property is tried before a field. CType throws if the value is not a
            ' T; if no level has the name, MissingMemberException is thrown.
            Dim p = type.GetProperty(Name, flags)
            If p IsNot Nothing Then Return CType(p.GetValue(owner), T)
            Dim f = type.GetField(Name, flags)
            If f IsNot Nothing Then Return CType(f.GetValue(owner), T)
            type = type.BaseType
        Loop
        Throw New MissingMemberException(Name)
    End Function

    ''' <summary>
    ''' A CHK_NET project whose three databases the schema scripts made and whose internal books are
    ''' prepared; GLOBAL.CONFIG points at it, as behind the hidden configuration.
    ''' </summary>
    Private NotInheritable Class ChkNetProject
        Implements IDisposable

        Public ReadOnly Info As CLS_ProjectInfo
        ''' <summary>
        ''' Field initializers run before the constructor body, so these hold the values from before
        ''' this project replaced them.
        ''' </summary>
        Private ReadOnly _previousConfig = [GLOBAL].CONFIG
        Private ReadOnly _previousUser = [GLOBAL].gUsuario
        Private ReadOnly _previousContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current

        Public Sub New(ByVal sql As SqlServerFixture, ByVal name As String)
            Dim server = "127.0.0.1," & sql.Server.Port
            ' The three database names are the given name plus B, P or E, so every test gets its
            ' own set. Id 7 is the project id the status-page test records products under.
            Info = New CLS_ProjectInfo With {.Id = 7, .ConfigurationName = name, .ProjectKey = name.ToUpper(), .LicenseSerial = "LIC-1", .Exe_Version = "5.2.3",
                .EbookServer = server, .EbookUser = "sa", .EbookPassword = "sa", .EbookDatabase = name & "B",
                .PasswordServer = server, .PasswordUser = "sa", .PasswordPassword = "sa", .PasswordDatabase = name & "P",
                .WelraviaServer = server, .WelraviaUser = "sa", .WelraviaPassword = "sa", .WelraviaDatabase = name & "E"}
            ' Sets a current user for the code under test; Dispose puts the earlier one back.
            [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.ID = 1, .Login = "ana", .Iniciales = "AR", .Nivel = 1}
            ' As CLS_Project.CreateProject makes a project: its databases, then their objects and internal books.
            For Each database In {Info.EbookDatabase, Info.PasswordDatabase, Info.WelraviaDatabase}
                sql.CreateDatabase(database)
            Next
            ' Must succeed before CONFIG is built from the project's connection strings.
            Assert.True(New CLS_Project().VerifyProjectDatabases(Info))
            [GLOBAL].CONFIG = New CLS_Project().GetConnectionStringsObject(Info)
            ' The windows' background work posts its steps to the context of the thread that made
            ' them, which in the program is the WinForms UI thread. The windows made after this would
            ' otherwise put Mono's own context, bound to an earlier test thread, in its place.
            WindowsFormsSynchronizationContext.AutoInstall = False
            Threading.SynchronizationContext.SetSynchronizationContext(New UiThreadContext())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            [GLOBAL].CONFIG = _previousConfig
            [GLOBAL].gUsuario = _previousUser
            ' Restores the earlier context and turns AutoInstall back on, so later tests see the
            ' thread as it was before.
            Threading.SynchronizationContext.SetSynchronizationContext(_previousContext)
            WindowsFormsSynchronizationContext.AutoInstall = True
        End Sub
    End Class

    ''' <summary>
    ''' Runs what is posted to it on the thread that made it, through a control of that thread. (Mono's
    ''' WindowsFormsSynchronizationContext posts through one control, made on the first thread that
    ''' used it, and the test runner's threads change from one test collection to the next.)
    ''' </summary>
    Private NotInheritable Class UiThreadContext
        Inherits Threading.SynchronizationContext

        ''' <summary>
        ''' Created on the thread that builds the context; posted work runs on that thread.
        ''' </summary>
        Private ReadOnly _control As New Control()

        Public Sub New()
            ' Reading Handle forces the handle to be created now, on this thread. BeginInvoke and
            ' Invoke need a created handle and run the delegate on the thread that owns it.
            _control.Handle.ToInt64()
        End Sub

        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            ' BeginInvoke queues the delegate and returns at once, as Post requires.
            _control.BeginInvoke(d, state)
        End Sub

        Public Overrides Sub Send(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            ' Invoke waits until the delegate has run on the control's thread, as Send requires.
            _control.Invoke(d, state)
        End Sub
    End Class

End Class

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraNavBar
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports WebServicesStandIn
Imports Xunit

''' <summary>
''' 009's main window over a project of the SQL Server stand-in, behind the hidden configuration:
''' GLOBAL.CONFIG's connection strings are set directly and the user ana (AR) is signed in. The
''' project's menu has the module Ventas (program VTA) with its option Clientes and the module
''' Compras (CMP) with its option Proveedores; AR may use all of them but Proveedores.
''' </summary>
<Collection("SQL Server")>
Public Class MainFormTests

    ''' <summary>
    ''' Fixture of the "SQL Server" collection, passed in by xUnit.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub TheMenuHoldsTheEntriesTheUserMayUseUnderTheirModules()
        ' Project is created first, so its globals are in place before the window exists. It is
        ' disposed last, after the window, restoring the previous globals.
        Using project As New Project(_sql, "MenuRows"), boxes As New MessageBoxes(), main As New MainForm()
            ' InitData builds the menu from the project's database and the user's permissions.
            main.InitData()

            Dim menu As ApplicationMenu = ChkNetManagerTests.Member(Of ApplicationMenu)(main, "MainApplicationMenu")
            ' Each module's caption gets a letter in order, "A." then "B.", and the two fixed
            ' entries follow the modules.
            Assert.Equal({"A. Ventas", "B. Compras", "Configuración del programa", "Cerrar"}, menu.ItemLinks.Select(Function(l) l.Caption))
            Dim ventas As BarSubItem = CType(menu.ItemLinks(0).Item, BarSubItem)
            Dim clientes As BarItemLink = Assert.Single(ventas.ItemLinks)
            Assert.Equal("A. Clientes", clientes.Caption)
            ' The option's Tag holds the id that CreateMenuOption returned.
            Assert.Equal(project.Ids("Clientes"), clientes.Item.Tag)
            ' Compras is listed but empty, because its only option, Proveedores, has no permission
            ' rows.
            Assert.Empty(CType(menu.ItemLinks(1).Item, BarSubItem).ItemLinks)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub TheUsersShortcutIsInTheBarAndItsClickStartsItsFile()
        Using project As New Project(_sql, "Shortcuts"), boxes As New MessageBoxes(), main As New MainForm()
            ' A unique path that does not exist, so the click reports the missing file instead of
            ' starting a program.
            Dim missing As String = Path.Combine(Path.GetTempPath(), "no-existe-" & Guid.NewGuid().ToString("N") & ".exe")
            Dim shortcut As New ShortcutEntry()
            shortcut.SetCaption("Reporte diario")
            shortcut.SetExecuteFile(missing)
            ' Saved before InitData, which fills the shortcut bar from what is stored.
            shortcut.Save()
            main.InitData()

            Dim link As NavBarItemLink = Assert.Single(ChkNetManagerTests.Member(Of NavBarGroup)(main, "UserShortcutNavBarGroup").ItemLinks)
            Assert.Equal("Reporte diario", link.Caption)
            link.PerformClick()
            ' The message carries the full path of the missing file.
            Assert.Equal({String.Format("El archivo: {0} no se ha localizado, verifique la configuración.", missing)}, boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ANewProjectAsksForTheClientWhenTheMenuStartsAndSavesTheAnswer()
        Using project As New Project(_sql, "NewClient"), boxes As New MessageBoxes(), main As New MainForm()
            ' Removing the client row that Project inserted makes the project look new, so
            ' InitData asks for the client.
            project.Execute("DELETE FROM CONFIG99")
            Dialogs.WhenShown(Of LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESC320010)(Function(d) True, Sub(d)
                                                                                                           Dialogs.Type(d, "ClientNameTextBox", "Laboratorio Norte")
                                                                                                           Dialogs.Click(d, "AcceptButtonControl")
                                                                                                       End Sub)
            main.InitData()

            Assert.Equal("Laboratorio Norte", New CLS_ClientConfiguration().GetConfig().ClientName)
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub TheUsersSessionOnAnotherComputerIsReportedAndThisOneOpened()
        Using project As New Project(_sql, "Sessions"), boxes As New MessageBoxes(), main As New MainForm()
            ' A session of user 1 on another computer, written to the password database.
            project.Execute(project.Pass, "INSERT INTO SESIONES (ID_SESION, ID_USUA, EQUIPO, INICIO) VALUES ('otra', 1, 'OTRO-EQUIPO', GETDATE())")
            Dim reported As String = Nothing
            Dialogs.WhenShown(Of ErrorDialog)(Function(d) True, Sub(d)
                                                                  ' The dialog's text is read from its control named
                                                                  ' xVerifyDuplicityForm before the dialog is
                                                                  ' accepted.
                                                                  reported = d.Controls.Find("xVerifyDuplicityForm", True).Single().Text
                                                                  Dialogs.Click(d, "AcceptButtonControl")
                                                              End Sub)
            main.InitData()

            Assert.Equal("El sistema detectó que el programa está iniciando desde otro punto.", reported)
            ' One row carries this session's id, IniSesion. The other computer's row is kept,
            ' giving two rows for the user.
            Assert.Equal(1, project.Count(project.Pass, "SELECT COUNT(*) FROM SESIONES WHERE ID_SESION = @Id", New SqlParameter("@Id", [GLOBAL].gUsuario.IniSesion)))
            Assert.Equal(2, project.Count(project.Pass, "SELECT COUNT(*) FROM SESIONES WHERE ID_USUA = 1"))
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ASatelliteExpiredTenDaysAgoLosesItsMenusAndTheAlertsCountTheDaysToAndSinceExpiry()
        Using project As New Project(_sql, "Satellites"), boxes As New MessageBoxes(), main As New MainForm()
            ' Worked dates: VTA lapsed 20 days ago, CMP expires 5 days ahead and NOM lapsed 3 days
            ' ago. Only VTA loses its menu. The expected alerts say 4 days ahead for CMP and 3
            ' days since for NOM.
            project.Execute("INSERT INTO SATELLITES (ProgramCode, IsActive, ExpirationDate) VALUES ('VTA', 1, @Expired), ('CMP', 1, @Expiring), ('NOM', 1, @Lapsed)",
                            New SqlParameter("@Expired", Date.Today.AddDays(-20)), New SqlParameter("@Expiring", Date.Today.AddDays(5)), New SqlParameter("@Lapsed", Date.Today.AddDays(-3)))
            main.InitData()
            ' The boxes InitData may have shown are dropped, so only those from
            ' VerifyProductsSerialkey are checked.
            boxes.Texts.Clear()

            Invoke(main, "VerifyProductsSerialkey")

            Dim menu As ApplicationMenu = ChkNetManagerTests.Member(Of ApplicationMenu)(main, "MainApplicationMenu")
            ' Index 0 is the Ventas module of program VTA, and index 1 is Compras of CMP.
            Assert.False(menu.ItemLinks(0).Item.Enabled)
            Assert.True(menu.ItemLinks(1).Item.Enabled)
            Assert.Equal({"Pulse el botón CHK_NET para configurar su tarjeta de acceso de cliente y poder usar el producto de la tienda virtual: VTA"}, boxes.Texts)
            ' Only alerts owned by this window are taken, and their texts are sorted, so the order
            ' in which they pop up does not matter.
            Dim alerts = Application.OpenForms.OfType(Of AlertForm)().Where(Function(f) f.Owner Is main).Select(Function(f) f.Info).ToList()
            Assert.All(alerts, Sub(a) Assert.Equal("Período de evaluación", a.Caption))
            Assert.Equal({"Su periodo de evaluación de CMP expirará en 4 días, precione este mensaje para realizar la adquisición.",
                          "Su periodo de evaluación de NOM expiró hace 3 días, precione este mensaje para activar el producto."}, alerts.Select(Function(a) a.Text).OrderBy(Function(t) t))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingToAProjectWithAnOlderDatabaseOffersToBringItFromItsVersionToTheCurrentOne()
        Using project As New Project(_sql, "Switch"), boxes As New MessageBoxes(), main As New MainForm()
            ' The in-memory user and the stored user get the same password, the stored one encoded
            ' with Codifica_.
            [GLOBAL].gUsuario.Password = "clave"
            project.Execute(project.Pass, "INSERT INTO USUARIO (CVEUSU, LOGIN, PASS) VALUES ('AR', 'ana', @Pass)", New SqlParameter("@Pass", Funciones.Codifica_("clave")))
            project.Execute("INSERT INTO WELRAVIA_PRODUCT_INFO (WelraviaVersion) VALUES ('3.1.0.0')")
            ' Host and port are separated by a comma, the form SQL Server uses for a port in the
            ' server name.
            Dim server As String = "127.0.0.1," & _sql.Server.Port
            main.ChangeToProject(New CLS_ProjectInfo With {.Id = 41, .ConfigurationName = "Switch",
                                 .PasswordServer = server, .PasswordUser = "sa", .PasswordPassword = "sa", .PasswordDatabase = "SwitchPass",
                                 .WelraviaServer = server, .WelraviaUser = "sa", .WelraviaPassword = "sa", .WelraviaDatabase = "Switch",
                                 .EbookServer = server, .EbookUser = "sa", .EbookPassword = "sa", .EbookDatabase = "Switch"})

            ' Only the first box is checked: the offer that names the database's version and the
            ' current one.
            Assert.Equal("Usted está entrando a una base de datos no actualizada (3.1.0.0), desea hacer la actualización automática de la BD destino a la versión actual (4.0.0.0)?", boxes.Texts.First())
        End Using
    End Sub

    ''' <summary>
    ''' A project: a password database with the user, and one database with the Welravia and eBook
    ''' schemas holding the client's configuration, the menu and the user's menu permissions.
    ''' </summary>
    Private NotInheritable Class Project
        Implements IDisposable

        ''' <summary>
        ''' Menu ids by name, as CreateMenuItem and CreateMenuOption returned them.
        ''' </summary>
        Public ReadOnly Ids As New Dictionary(Of String, Integer)
        Public ReadOnly Pass As String
        Private ReadOnly _database As String
        ''' <summary>
        ''' Field initializers run before the constructor body, so these capture the globals before
        ''' the constructor replaces them. Dispose puts them back.
        ''' </summary>
        Private ReadOnly _previousConfig As CLS_Config99 = [GLOBAL].CONFIG
        Private ReadOnly _previousUser As CLS_USUARIO = [GLOBAL].gUsuario

        Public Sub New(ByVal sql As SqlServerFixture, ByVal Name As String)
            ' A separate password database. The project database gets the Welravia script and then
            ' the eBook one, so a single database holds both schemas.
            Pass = sql.CreateProjectDatabase(Name & "Pass", "Pass")
            _database = sql.CreateProjectDatabase(Name, "Welravia")
            SqlServerFixture.RunScript(_database, "eBook")
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = Pass, .WelraviaConnectionString = _database, .SystemConnectionString = _database, .ProjectName = Name}
            ' Both the named connection strings and the CONN_STRING_ ones are set, so code reading
            ' either finds this project.
            [GLOBAL].CONFIG.CONN_STRING_PASS = Pass
            [GLOBAL].CONFIG.CONN_STRING_SIST = _database
            [GLOBAL].CONFIG.CONN_STRING_BOOK = _database
            [GLOBAL].gUsuario = New CLS_USUARIO With {.ID = 1, .Iniciales = "AR", .Login = "ana", .Nombre = "Ana Ruiz", .Nivel = 1}
            ' A client row, so InitData does not ask for the client, and an EXEC02 row for
            ' PROCNASA.DLL, the library the options below name.
            Execute("INSERT INTO CONFIG99 (ClientName) VALUES ('Laboratorio'); INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES ('PROCNASA.DLL', 'Modules', '')")
            Dim menu As New CLS_MENU()
            ' Modules hang from parent 0, and each option from its module's id, with orders 1 and
            ' 2.
            Ids("Ventas") = menu.CreateMenuItem("VTA", 0, "Ventas", "Módulo de ventas", "VTA")
            Ids("Clientes") = menu.CreateMenuOption("VTA_CLIENTES", Ids("Ventas"), "Clientes", "Catálogo de clientes", "PROCNASA.DLL", 1, Nothing, String.Empty, "VTA")
            Ids("Compras") = menu.CreateMenuItem("CMP", 0, "Compras", "Módulo de compras", "CMP")
            Ids("Proveedores") = menu.CreateMenuOption("CMP_PROVEEDORES", Ids("Compras"), "Proveedores", "Catálogo de proveedores", "PROCNASA.DLL", 2, Nothing, String.Empty, "CMP")
            ' Proveedores is left out, which is why AR cannot use it.
            For Each allowed As String In {"Ventas", "Clientes", "Compras"}
                ' Both statements use the same @Id, for SCR_ID and ITEM_ID alike.
                Execute("INSERT INTO EST_MENUS (SCR_ID, ITEM_ID) VALUES (@Id, @Id); INSERT INTO EST_MENUS_VISTA_HIJOS (SCR_ID, SCRCON_PADRE, TIENE_PERMISOS, PADRE_ID) VALUES (@Id, 'AR', 1, 0)",
                        New SqlParameter("@Id", Ids(allowed)))
            Next
        End Sub

        Public Sub Execute(ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter())
            Execute(_database, Sql, Parameters)
        End Sub

        ''' <summary>
        ''' Each call opens its own connection, which the Using block closes even when the command
        ''' fails.
        ''' </summary>
        Public Sub Execute(ByVal Database As String, ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter())
            Using connection As New SqlConnection(Database), command As New SqlCommand(Sql, connection)
                command.Parameters.AddRange(Parameters)
                connection.Open()
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Returns ExecuteScalar's first column of the first row, converted to Integer.
        ''' </summary>
        Public Function Count(ByVal Database As String, ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter()) As Integer
            Using connection As New SqlConnection(Database), command As New SqlCommand(Sql, connection)
                command.Parameters.AddRange(Parameters)
                connection.Open()
                Return CInt(command.ExecuteScalar())
            End Using
        End Function

        ''' <summary>
        ''' Only the globals are restored; the databases are left on the server.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            [GLOBAL].CONFIG = _previousConfig
            [GLOBAL].gUsuario = _previousUser
        End Sub
    End Class

    ''' <summary>
    ''' Calls a private, parameterless instance method of MainForm by name and returns its result.
    ''' It is Friend Shared so the update tests can use it too.
    ''' </summary>
    Friend Shared Function Invoke(ByVal main As MainForm, ByVal Name As String) As Object
        Return GetType(MainForm).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, New Object() {})
    End Function

End Class

''' <summary>
''' The update check of the main window against the update service stand-in, started on the
''' address MainForm calls (localhost:8080).
''' </summary>
Public Class MainFormUpdateTests

    <Fact>
    Public Sub TheUpdateServicesProductsReachTheUpdateCheckUnpaid()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "updates-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "products"))
        ' One product file in the products folder, describing a single product with one version.
        File.WriteAllText(Path.Combine(folder, "products", "studer.xml"),
            "<Producto Nombre=""Minetra Lorvavex Studer"" Exe=""ESP000010.exe"" Url=""http://127.0.0.1/descargas"" TipoInstalacion=""1"" Bloquea=""Control de Calidad|Resultados"">" &
            "<Version Numero=""4.2.0.0"" Fecha=""2024-01-31"" UrlBoletin=""http://127.0.0.1/boletin""/></Producto>")
        ' Serves the folder on port 8080. It is started before the check and stopped in the
        ' Finally block before the folder is deleted.
        Dim server As New StandInServer(8080, folder)
        Dim previousConfig = [GLOBAL].CONFIG
        server.Start()
        Try
            ' Only the license serial and the project code are set for the check.
            [GLOBAL].CONFIG = New CLS_Config99 With {.LicenseSerial = "LIC-1", .ProjectCode = "7"}
            Using main As New MainForm()
                Dim products = CType(MainFormTests.Invoke(main, "GetNewProductsVersions"), List(Of CLS_ProductoSatelliteInfo))

                ' Each attribute lands in its property, and Bloquea stays one string with its "|"
                ' separators.
                Dim studer As CLS_ProductoSatelliteInfo = Assert.Single(products)
                Assert.Equal("Minetra Lorvavex Studer", studer.Name)
                Assert.Equal("4.2.0.0", studer.Version)
                Assert.Equal("ESP000010.exe", studer.ExeFile)
                Assert.Equal(1, studer.TipoInstalacion)
                Assert.Equal("Control de Calidad|Resultados", studer.ProductosPorBloquear)
            End Using
        Finally
            [GLOBAL].CONFIG = previousConfig
            server.Stop()
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class

''' <summary>
''' Answers the message boxes a window shows while a test runs, keeping their texts.
''' </summary>
Friend NotInheritable Class MessageBoxes
    Implements IDisposable

    ''' <summary>
    ''' Texts in the order the boxes were found.
    ''' </summary>
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' Applied to every box; change it before a box appears to answer otherwise.
    ''' </summary>
    Public Property Answer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' A Windows Forms timer ticking every 50 ms on the UI thread, so it keeps firing while a modal
    ''' box runs its own message loop.
    ''' </summary>
    Private ReadOnly _timer As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler _timer.Tick, Sub()
                                    ' Boxes are found by type name. ToList copies the list first,
                                    ' because closing a box changes Application.OpenForms.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                                        ' The text is read from the private field msgbox_text.
                                        Texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
                                        ' Setting DialogResult on a modal form closes it.
                                        box.DialogResult = Answer
                                    Next
                                End Sub
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing stops the timer, so boxes shown afterwards are left open.
        _timer.Dispose()
    End Sub
End Class

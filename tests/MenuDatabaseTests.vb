Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports Xunit

''' <summary>
''' Tests in the "SQL Server" collection share one SqlServerFixture, which xUnit passes to the
''' constructor, so each test creates its databases under names of its own to keep them apart.
''' </summary>
<Collection("SQL Server")>
Public Class MenuDatabaseTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub AMenuOptionIsCreatedUnderItsModuleAndLoadedBack()
        ' The database starts empty, so the batch below creates the menu, file and executor tables
        ' this test needs.
        Dim ConnectionString As String = _sql.CreateDatabase("Welravia")
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            ' EXEC02 gets two rows with identity Ids 1 and 2; the option created below names the
            ' second row's type, and the test expects it back with ItemType 2.
            Using create As New SqlCommand(
                "CREATE TABLE NIVMEN00 (Id INT IDENTITY(1,1) PRIMARY KEY, IdPadre00 INT NOT NULL, Claves00 NVARCHAR(40), Opcion00 NVARCHAR(100), " &
                "Descri00 NVARCHAR(255), Activa00 BIT, ProgramCode00 NVARCHAR(50), UniqueName00 NVARCHAR(100)); " &
                "CREATE TABLE FILE01 (Id INT IDENTITY(1,1) PRIMARY KEY, IdPadre01 INT NOT NULL, Tipo01 INT, DescCt01 NVARCHAR(100), DescLg01 NVARCHAR(255), " &
                "Param01 NVARCHAR(255), UrlDocumentation NVARCHAR(255), archivo01 NVARCHAR(255), ProgramCode NVARCHAR(50), Clave01 NVARCHAR(100), " &
                "Icono01 VARBINARY(MAX), FecCre01 DATETIME, FecMod01 DATETIME, UsrCre01 NVARCHAR(50), UsrMod01 NVARCHAR(50), FecArc01 DATETIME, " &
                "TamArc01 INT, DatArc01 VARBINARY(MAX)); " &
                "CREATE TABLE EXEC02 (Id INT IDENTITY(1,1) PRIMARY KEY, tipo02 NVARCHAR(50), ruta02 NVARCHAR(255), icon02 NVARCHAR(255)); " &
                "INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES ('ASSEMBLY', '', ''); " &
                "INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES ('PROCNASA.DLL', 'Modules', '')", connection)
                create.ExecuteNonQuery()
            End Using
        End Using

        ' The global configuration is process-wide state that this test points at its new database
        ' before building CLS_MENU, so the previous value is saved here and restored in Finally
        ' even when an assertion fails.
        Dim Previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = ConnectionString}
            Dim Menu As New CLS_MENU()
            ' The module is created with parent 0, and the Id it returns becomes the parent of the
            ' option on the next line.
            Dim ModuleId As Integer = Menu.CreateMenuItem("VTA", 0, "Ventas", "Módulo de ventas", "VTA")
            ' Alongside the parent Id and the executor type, the option gets menu number 42 and a
            ' three-byte icon; the assertions check that 42 comes back as the parameter text
            ' "Menu=42" and that the icon is unchanged.
            Dim OptionMenuId As Integer = Menu.CreateMenuOption("VTA_CLIENTES", ModuleId, "Clientes", "Catálogo de clientes", "PROCNASA.DLL", 42,
                                                                New Byte() {1, 2, 3}, "http://127.0.0.1/ayuda", "VTA")

            ' The option row points at its menu, runs the DLL type with the menu parameter and keeps its icon.
            Dim OptionInfo = New CLS_MENU_FILE().GetMenuOption(OptionMenuId)
            Assert.Equal(2, OptionInfo.ItemType)
            Assert.Equal("Menu=42", OptionInfo.Parameters)
            Assert.Equal("VTA_CLIENTES", OptionInfo.Clave)
            ' Assert.Equal compares byte arrays element by element, so the icon must round-trip
            ' byte for byte.
            Assert.Equal(New Byte() {1, 2, 3}, OptionInfo.Icon)

            ' The menu comes back in key order: the module ("01", no option) and its option ("0101").
            Dim Table As DataTable = Menu.GetMenu()
            ' MENU_ID values are compared as a sequence, so both the row count and the row order
            ' have to match.
            Assert.Equal({"01", "0101"}, Table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("MENU_ID"))).ToArray())
            ' The module row carries OPTION_ID 0 because it has no option, while the option row
            ' gives the option's Id and, as HEAD_ID, the module's Id.
            Assert.Equal(0, CInt(Table.Rows(0)("OPTION_ID")))
            Assert.Equal(OptionInfo.Id, CInt(Table.Rows(1)("OPTION_ID")))
            Assert.Equal(ModuleId, CInt(Table.Rows(1)("HEAD_ID")))
            ' GetMenuInfo is expected to report the option row as active and the module row as
            ' inactive, although both come from the same table.
            Assert.True(Menu.GetMenuInfo(Table.Rows(1)).IsActive)
            Assert.False(Menu.GetMenuInfo(Table.Rows(0)).IsActive)
        Finally
            ' Restoring the saved configuration keeps later tests from reading this test's
            ' connection string.
            [GLOBAL].CONFIG = Previous
        End Try
    End Sub

    <Fact>
    Public Sub AUserIsGrantedTheMenusOfHisInitialsHisPositionAndHisGroupsOnly()
        ' Both databases are built from project schema scripts: menu rows go into the Welravia one
        ' and user groups into the Pass one.
        Dim Welravia As String = _sql.CreateProjectDatabase("MenuPermits", "Welravia")
        Dim Pass As String = _sql.CreateProjectDatabase("MenuPermitsPass", "Pass")
        ' Items 11 to 15 sit on screens 1 to 5, and the SCRCON_PADRE values line up with the
        ' arguments used below: 'AR' as initials, 'CAJ' as position, 'VTA' and 'CMP' as groups.
        ' TIENE_PERMISOS is 0 only on item 15.
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
            "INSERT INTO EST_MENUS (SCR_ID, ITEM_ID) VALUES (1, 11), (2, 12), (3, 13), (4, 14), (5, 15) " &
            "INSERT INTO EST_MENUS_VISTA_HIJOS (SCR_ID, SCRCON_PADRE, TIENE_PERMISOS, PADRE_ID) VALUES " &
            "(1, 'AR', 1, 0), (2, 'CAJ', 1, 0), (3, 'VTA', 1, 0), (4, 'CMP', 1, 0), (5, 'AR', 0, 0)", Welravia)
        ' AR is in groups VTA and ADM and LU is in CMP, so nothing ties AR to CMP, and item 14 is
        ' not granted to him.
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO CG_USUARIOS_GRUPO (INICPW, GRP_CVE) VALUES ('AR', 'VTA'), ('AR', 'ADM'), ('LU', 'CMP')", Pass)

        Dim Previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            ' Both Pass connection settings name the same database.
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = Welravia, .PassConnectionString = Pass, .CONN_STRING_PASS = Pass}
            ' Granted by his initials (11), his position (12) and his group VTA (13); 14 belongs to
            ' another group and 15 is denied to him.
            Dim Permits As DataTable = New CLS_MenuPermitions().GetAllUserPermitionsV2("AR", "CAJ", String.Empty)
            ' DataTable.Select filters and sorts by ITEM_ID, so the expected array is written in
            ' item order: 11, 12, 13.
            Assert.Equal({11, 12, 13}, Permits.Select("TIENE_PERMISOS > 0", "ITEM_ID").Select(Function(r) CInt(r("ITEM_ID"))).ToArray())
            ' Item 15 must appear once with TIENE_PERMISOS 0, so a denied item is returned rather
            ' than dropped; Single fails if the item is missing or appears twice.
            Assert.Equal(0, CInt(Permits.Select("ITEM_ID = 15").Single()("TIENE_PERMISOS")))
            ' Without initials the group given is asked for instead.
            Permits = New CLS_MenuPermitions().GetAllUserPermitionsV2(String.Empty, "CAJ", "CMP")
            ' With empty initials, items 11 ('AR') and 13 ('VTA') drop out, 12 stays through the
            ' position 'CAJ', and 14 comes in through the group 'CMP' passed as the third
            ' argument.
            Assert.Equal({12, 14}, Permits.Select("TIENE_PERMISOS > 0", "ITEM_ID").Select(Function(r) CInt(r("ITEM_ID"))).ToArray())

            ' The first variant grants a group's menus by the menu's column of the group (GRP_<group>)
            ' for the groups he belongs to in USUARIO's database: VTA's 16, not CMP's 17.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "ALTER TABLE EST_MENUS ADD GRP_VTA INT NULL; ALTER TABLE EST_MENUS ADD GRP_ADM INT NULL; ALTER TABLE EST_MENUS ADD GRP_CMP INT NULL; " &
                "INSERT INTO EST_MENUS (SCR_ID, ITEM_ID, GRP_VTA, GRP_CMP) VALUES (16, 16, 1, 0), (17, 17, 0, 1); " &
                "INSERT INTO EST_CMD_SISTEMA (CMD_ID, SCR_ID) VALUES (1, 16), (2, 17); INSERT INTO EST_CMDS_ASIGNACION (CMD_ID) VALUES (1), (2)", Welravia)
            ' GruposUsuarios links user row 1 (AR) with group rows 1 and 2 (VTA and ADM, in insert
            ' order); CMP gets no GRUPO row, so AR cannot reach item 17 through it.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "INSERT INTO USUARIO (CVEUSU, LOGIN) VALUES ('AR', 'ana'); INSERT INTO GRUPO (GROUP_CODE, LOGIC) VALUES ('VTA', 'L1'), ('ADM', 'L2'); " &
                "INSERT INTO GruposUsuarios (IdGrupo, IdUsuario) VALUES (1, 1), (2, 1)", Pass)
            Permits = New CLS_MenuPermitions().GetAllUserPermitions("AR", "CAJ", String.Empty)
            ' Item 13 is not expected here: this variant grants by initials and position (11, 12)
            ' and by the GRP_VTA column (16), not through the SCRCON_PADRE group row.
            Assert.Equal({11, 12, 16}, Permits.Select("TIENE_PERMISOS > 0", "ITEM_ID").Select(Function(r) CInt(r("ITEM_ID"))).ToArray())
        Finally
            [GLOBAL].CONFIG = Previous
        End Try
    End Sub

End Class

Imports System.Data.SqlClient
Imports System.Reflection
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes
Imports LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
Imports LORVAVEX.MINETRA.WinForms.Welravia.Forms
Imports Xunit

''' <summary>
''' 001 behind its configuration file (whose layout is a hidden string): the sign-in and the main window on a
''' project's databases, its options, and the saved import mappings, through the SQL Server stand-in.
''' </summary>
<Collection("SQL Server")>
Public Class EBookLabStartTests

    ''' <summary>
    ''' The fixture of the "SQL Server" collection, handed in by xUnit. Each test takes fresh,
    ''' uniquely named databases from it. Tests of one collection run one at a time, which these
    ''' tests need because each one replaces process-wide [GLOBAL] settings.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub TheStartSignsTheUserInAndTheMainWindowLoadsOnTheProjectsDatabases()
        ' All three globals this test replaces are captured first. The Finally block can then hand
        ' the next test the same CONFIG, CONFIG_CORP and signed-in user it would have seen without
        ' this test.
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG, previousCorp As CLS_ConfigCorp = [GLOBAL].CONFIG_CORP, previousUser = [GLOBAL].gUsuario
        Dim previousDesignMode As Boolean = LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode
        ' A base path with no extension in the temp folder. The configuration class keeps its file
        ' at this path plus ".cfg", which is why the cleanup deletes that name. The GUID in "N"
        ' form (32 hex digits, no hyphens) keeps concurrent runs from sharing a file.
        Dim corp As String = IO.Path.Combine(IO.Path.GetTempPath(), "ConfigCorp-" & Guid.NewGuid().ToString("N"))
        Try
            ' The project's configuration goes in before anything reads it. The client
            ' configuration saved next and the sign-in take no connection string of their own.
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = _sql.PasswordDatabase("LabPass"), .ProjectName = "Laboratorio",
                                                     .WelraviaConnectionString = _sql.CreateProjectDatabase("LabWelravia", "Welravia"),
                                                     .SystemConnectionString = _sql.CreateProjectDatabase("LabSystem", "eBook")}
            ' Saving a client name into the new databases lets Load finish without the client
            ' dialog. The next test leaves this out and must answer that dialog instead.
            Call New CLS_ClientConfiguration().Save(New CLS_WelraviaConfigurationInfo With {.ClientName = "Laboratorio Central"})
            ' CONFIG_CORP points at a file that does not exist yet. It is only read further down,
            ' in the same order the startup uses.
            [GLOBAL].CONFIG_CORP = New CLS_ConfigCorp(corp)
            ' With no user left over, the initials checked at the end can only come from this
            ' sign-in.
            [GLOBAL].gUsuario = Nothing
            ' Cleared here, so that finding it True after Load proves Load set it.
            LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = False
            Dim signIn As String = Nothing
            ' The sign-in is answered as the user AR. The callback keeps the project the sign-in
            ' reports, which the asserts expect to be the ProjectName "Laboratorio" configured
            ' above.
            Dialogs.SignInAsAna(Sub(project) signIn = project)
            ' The steps of Sub Main after the configuration is read.
            [GLOBAL].CONFIG_CORP.Read()
            ' The Boolean from HasConnectionDbMinetra is mapped onto the enumerator's SI or NO,
            ' the form in which the global flag is kept.
            [GLOBAL].ConnectionExistsDbMinetra = If(LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer.CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra(), LORVAVEX.CLS_ENUMERATORS.eBoolean.SI, LORVAVEX.CLS_ENUMERATORS.eBoolean.NO)
            ' Login is handed [GLOBAL].gUsuario, which was cleared above, and must report success.
            Assert.True(New CLS_User().Login([GLOBAL].gUsuario, Nothing, False, Nothing, String.Empty))
            Using main As New MainRibbonForm()
                ' ReloadConfiguration runs before Show, so that Load, raised by Show, works on the
                ' configuration just installed.
                main.ReloadConfiguration()
                main.Show()
                ' DoEvents pumps the pending window messages, so the work queued by Load is done
                ' before the assertions inspect the form.
                Application.DoEvents()
                ' Load has run to its end: the client is configured, so no dialog was needed.
                Assert.True(main.Visible)
                Assert.True(LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode)
                ' After Load, the book connection is expected to equal the system connection
                ' string.
                Assert.Equal([GLOBAL].CONFIG.SystemConnectionString, [GLOBAL].CONFIG.CONN_STRING_BOOK)
                Assert.Equal("Laboratorio", signIn)
                ' The profile must carry the initials AR, which ties the shown window to the user
                ' signed in above.
                Assert.Equal("AR", AppContext.UserProfile.Iniciales)
            End Using
        Finally
            [GLOBAL].CONFIG = previous
            [GLOBAL].CONFIG_CORP = previousCorp
            [GLOBAL].gUsuario = previousUser
            ' File.Delete does not throw when the file is missing, so this cleanup also works if
            ' the configuration file was never written.
            IO.File.Delete(corp & ".cfg")
            ' Load sets this process-wide flag; the other tests run without it.
            LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = previousDesignMode
        End Try
    End Sub

    <Fact>
    Public Sub ANewProjectsFirstStartAsksForTheClientAndSavesTheAnswer()
        ' Only CONFIG and DesignMode are saved, because this test leaves CONFIG_CORP and the
        ' signed-in user alone.
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Dim previousDesignMode As Boolean = LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode
        Try
            ' Fresh databases with no saved client configuration, so Load has to ask for the
            ' client.
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = _sql.CreateProjectDatabase("LabNewWelravia", "Welravia"),
                                                     .SystemConnectionString = _sql.CreateProjectDatabase("LabNewSystem", "eBook")}
            ' The answer is registered before the window opens, because the client dialog appears
            ' modally while Load runs. Any xESC320010 is accepted: its name box is filled and its
            ' accept button clicked.
            Dialogs.WhenShown(Of xESC320010)(Function(d) True, Sub(d)
                                                                   Dialogs.Type(d, "ClientNameTextBox", "Laboratorio Norte")
                                                                   Dialogs.Click(d, "AcceptButtonControl")
                                                               End Sub)
            Using main As New MainRibbonForm()
                main.ReloadConfiguration()
                main.Show()
                Application.DoEvents()
                Assert.True(main.Visible)
            End Using
            ' A new CLS_ClientConfiguration reads the name back after the window is disposed. This
            ' proves the answer was stored, not merely held by the form.
            Assert.Equal("Laboratorio Norte", New CLS_ClientConfiguration().GetConfig().ClientName)
        Finally
            [GLOBAL].CONFIG = previous
            LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = previousDesignMode
        End Try
    End Sub

    ''' <summary>
    ''' Work area 1: book CUENTAS (header table CTAS_ENC) with the levels CUENTA then SUBCUENTA, its
    ''' sheet configuration table CONF_TAB and the references of its base file 5.
    ''' </summary>
    <Fact>
    Public Sub TheTableEditorTitlesItsReferencesAndSortsItsBaseByItsLevelsOrder()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            ' Only a system database is created; this editor is given no Welravia or password
            ' connection.
            Dim system As String = _sql.CreateProjectDatabase("LabEditor", "eBook")
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = system}
            ' Seed traced to the expected order: sorting by CUENTA then SUBCUENTA puts R3
            ' ('10','2') before R2 ('10','3') before R1 ('20','1'). The level with ORDEN 2 is
            ' inserted first, so the sort must follow ORDEN, not insertion order. The TALD015 row
            ' of base file 5 (CUENTA 10, SUBCUENTA 2) supplies the title's level values and its
            ' reference AB.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "INSERT INTO CONF_BLOQ (NOMBRE, ESTATUS, TAB_ENC, TAB_DET) VALUES ('CUENTAS', 0, 'CTAS_ENC', 'CTAS_DET'); " &
                "CREATE TABLE CTAS_ENC (REFERENCIA NVARCHAR(20), CUENTA NVARCHAR(10), SUBCUENTA NVARCHAR(10)); " &
                "INSERT INTO CTAS_ENC VALUES ('R1', '20', '1'), ('R2', '10', '3'), ('R3', '10', '2'); " &
                "CREATE TABLE CONF_TAB (lngRef INT, TABLERO NVARCHAR(100), DESCRIPCION NVARCHAR(100)); " &
                "INSERT INTO TABLEROCONTROL (ID_AREA, ARCHIVO_CONFIGURACION, ARCHIVO_BASE) VALUES (1, 'CONF_TAB', 5); " &
                "INSERT INTO TABLERO_NIVELES (ID_AREA, ORDEN, nombre_campo, tipo) VALUES (1, 2, 'SUBCUENTA', 'NIVEL'), (1, 1, 'CUENTA', 'NIVEL'); " &
                "INSERT INTO TALD015 (ARCHIVO_BASE, REFENCIA, TIPODATO, CUENTA, SUBCUENTA) VALUES (5, 'AB', 'TEXTO', '10', '2')", system)
            ' The message-box watcher starts before the editor, so any box raised by Show is
            ' caught and answered. The Using block disposes the editor first, then the watcher.
            Using boxes As New MessageBoxes(), editor As New TableEditorForm()
                ' The area is set before Show because all the seeded rows belong to area 1.
                editor.SetAreaId(1)
                editor.Show()
                Application.DoEvents()

                ' The title joins the reference's level values in level order, then the reference
                ' itself: 10, 2, AB.
                Assert.Equal("Referencias : 10.2.AB", editor.Controls.Find("TitleLabel", True).Single().Text)
                ' dtAyudaGrid is private, so it is read by reflection. Renaming that field breaks
                ' this test at run time, not at compile time.
                Dim base = CType(GetType(TableEditorForm).GetField("dtAyudaGrid", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(editor), DataTable)
                Assert.Equal({"R3", "R2", "R1"}, base.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("REFERENCIA"))))
                ' No message box means loading reported no error.
                Assert.Empty(boxes.Texts)
            End Using
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub AnOptionWithoutANameOrWithAnUnknownBookIsRefused()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LabOptions", "eBook")}
            ' xUnit's Assert.Throws(Of Exception) passes only for exactly System.Exception, not
            ' for a derived type. The Spanish messages are compared character for character, so
            ' rewording them fails these checks.
            Dim empty = Assert.Throws(Of Exception)(Sub() Call New clsOption("").PerformOption())
            Assert.Equal("La opción no tiene asignado un libro ni una pantalla.", empty.Message)
            ' The fresh database has no book named Clientes, so the option that names that book is
            ' refused.
            Dim unknown = Assert.Throws(Of Exception)(Sub() Call New clsOption(ePREFIX_LNK.eBOOK_Clientes).PerformOption())
            Assert.Equal("No existe el libro Clientes.", unknown.Message)
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub TheTableEditorSavesItsRowsRenumberedInStepsOfAHundred()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LabTableEditor", "eBook")}
            ' Work area 1: the book Cuentas, one level, and the configuration table it edits.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "INSERT INTO CONF_BLOQ (NOMBRE, WORKSPACE, TAB_ENC) VALUES ('Cuentas', 1, 'CUENTAS'); CREATE TABLE CUENTAS (Id INT IDENTITY(1,1) PRIMARY KEY, REFERENCIA NVARCHAR(20), CUENTA NVARCHAR(20)); " &
                "INSERT INTO TABLEROCONTROL (ID_AREA, ARCHIVO_CONFIGURACION) VALUES (1, 'REFERENCIAS'); INSERT INTO TABLERO_NIVELES (ID_AREA, ORDEN, nombre_campo, tipo) VALUES (1, 1, 'CUENTA', 'NIVEL'); " &
                "CREATE TABLE REFERENCIAS (Id INT IDENTITY(1,1) PRIMARY KEY, lngRef INT, DESCRIPCION NVARCHAR(50), TABLERO NVARCHAR(100), MARCA NVARCHAR(1), STRREL BIT); " &
                "INSERT INTO REFERENCIAS (lngRef, DESCRIPCION, STRREL) VALUES (900, 'Caja', 1), (100, 'Bancos', 1), (150, 'Clientes', 0)", [GLOBAL].CONFIG.SystemConnectionString)
            Using boxes As New MessageBoxes(), editor As New TableEditorForm()
                editor.SetAreaId(1)
                editor.Show()
                Application.DoEvents()
                ' RefreshItem is a private property holding the bar button that saves.
                ' PerformClick runs the save just as a user's click would.
                CType(GetType(TableEditorForm).GetProperty("RefreshItem", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(editor), DevExpress.XtraBars.BarItem).PerformClick()
                ' Contains rather than Equal, so other boxes shown along the way do not fail the
                ' test.
                Assert.Contains("Se guardó!!", boxes.Texts)
            End Using
            ' Read after the editor is disposed, so only what reached the database counts.
            Dim saved = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT DESCRIPCION, lngRef FROM REFERENCIAS ORDER BY lngRef", [GLOBAL].CONFIG.SystemConnectionString)
            ' Renumbering traced: in their old lngRef order the rows are Bancos 100, Clientes 150,
            ' Caja 900. Saved in steps of a hundred they become 100, 200 and 300. DESCRIPCION, a
            ' space and lngRef then form the compared strings.
            Assert.Equal({"Bancos 100", "Clientes 200", "Caja 300"}, saved.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & " " & r(1)).ToArray())
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub ABookChosenWithF4IsRecalculatedInItsHeaderAndDetailRows()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LabLookup", "eBook")}
            ' Template: the detail's Importe = Q*P and its Total the same, written with variables
            ' before and after its tenth character, the header's Cantidad takes the detail's total (a
            ' detail cell of that name) and the header's Doble = T*2.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "INSERT INTO PLANTILLA (DESC_DOC) VALUES ('Pedidos'); INSERT INTO CONF_BLOQ (NOMBRE, CVE_DOC, TAB_ENC, TAB_DET, ESTATUS) VALUES ('Pedidos', 1, 'Pedidos', 'PedidosDet', 0); " &
                "INSERT INTO PLANTILLA_CAMPOS (CVE_DOC, NOMBRE_CAMPO, SECCION, LETRA, VALOR_DEFAULT) VALUES (1, 'Cliente', 'E', NULL, NULL), (1, 'Cantidad', 'E', 'T', NULL), " &
                "(1, 'Doble', 'E', 'W', 'T*2'), (1, 'Cantidad', 'D', 'Q', NULL), (1, 'Precio', 'D', 'P', NULL), (1, 'Importe', 'D', 'I', 'Q*P'), (1, 'Total', 'D', 'X', 'Q*P+0*Q+0*P'); " &
                "CREATE TABLE Pedidos (Id INT IDENTITY(1,1) PRIMARY KEY, Cliente NVARCHAR(50), Cantidad DECIMAL(18, 4), Doble DECIMAL(18, 4)); " &
                "CREATE TABLE PedidosDet (Id INT IDENTITY(1,1) PRIMARY KEY, PedidosId INT NOT NULL, Cantidad DECIMAL(18, 4), Precio DECIMAL(18, 4), Importe DECIMAL(18, 4), Total DECIMAL(18, 4)); " &
                "INSERT INTO Pedidos (Cliente) VALUES ('Ana'); INSERT INTO PedidosDet (PedidosId, Cantidad, Precio) VALUES (1, 2, 5), (1, 3, 10)", [GLOBAL].CONFIG.SystemConnectionString)
            ' Worked values for the seeded details (2, 5) and (3, 10): Importe is 2*5 = 10 and
            ' 3*10 = 30, and Total is 30 + 0*3 + 0*10 = 30. The header's Cantidad is the detail
            ' total 2 + 3 = 5, and Doble is 5*2 = 10.
            Using boxes As New MessageBoxes(), lookup As New BookLookupForm()
                lookup.Show()
                ' F4 on the book field, the help's row accepted, then Seleccionar, as the user picks the book.
                Dialogs.WhenShown(Of Form)(Function(d) d.GetType().Name = "FRM_AyudaF4", Sub(d)
                                                                                                Dim rows = d.Controls.OfType(Of DataGridView)().Single()
                                                                                                rows.CurrentCell = rows.Rows(0).Cells(0)
                                                                                                CType(d.AcceptButton, Button).PerformClick()
                                                                                            End Sub)
                Dim book = lookup.Controls.Find("txtBook", True).Single()
                ' OnKeyDown is protected on Control, so it is invoked by reflection; it raises
                ' KeyDown on the text box just as a real F4 would.
                GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(book, {New KeyEventArgs(Keys.F4)})
                Assert.Equal("Pedidos", book.Text)
                ' Seleccionar recalculates the chosen book. Exactly one box, the confirmation, is
                ' expected.
                Dialogs.Click(lookup, "btnSeleccionar")
                Assert.Equal({"El libro seleccionado se ha actualizado."}, boxes.Texts)
            End Using
            ' A small helper that converts each query's single value to Decimal, for comparison
            ' with the literals below.
            Dim value = Function(Sql As String) CDec(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(Sql, [GLOBAL].CONFIG.SystemConnectionString))
            Assert.Equal(10D, value("SELECT Importe FROM PedidosDet WHERE Id = 1"))
            Assert.Equal(30D, value("SELECT Importe FROM PedidosDet WHERE Id = 2"))
            Assert.Equal(30D, value("SELECT Total FROM PedidosDet WHERE Id = 2"))
            Assert.Equal(5D, value("SELECT Cantidad FROM Pedidos"))
            Assert.Equal(10D, value("SELECT Doble FROM Pedidos"))
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub AVirtualBooksMappingIsSavedOverItsOldOneAndIsNoWorkbookImport()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LabImports", "eBook")}
            ' getBookId must return a positive id, and a second call must return the same id
            ' rather than a further book.
            Dim settingsBook As Integer = CLS_CONFIGIMPORTEXCEL.getBookId()
            Assert.True(settingsBook > 0)
            Assert.Equal(settingsBook, CLS_CONFIGIMPORTEXCEL.getBookId())

            ' Maps columns A, B and C of sheet Hoja1 for book 40 and template 7. B is excluded
            ' ("N"), and ColumnCode {0, 2} lists the positions of the two included columns.
            Dim saved As New CLS_FILE_VIRTUAL_CNF With {.BookName = "Cuentas", .bookCode = 40, .templateCode = 7, .WorkSheetName = "Hoja1",
                                                        .lastFileImported = "cuentas.xls", .lastImportDate = New Date(2024, 3, 1),
                                                        .ColumnCode = {0, 2}, .IncludeColumn = {"S", "N", "S"}, .ColumnName = {"Cuenta", "Nada", "Saldo_Final"},
                                                        .ColumnType = {"T", "T", "N"}, .KeyColumn = {"S", "", ""}, .OriginalName = {"A", "B", "C"}}
            saved.saveConf()
            ' Saving again with another sheet must replace the first mapping, since the read below
            ' finds Hoja2.
            saved.WorkSheetName = "Hoja2"
            saved.saveConf()
            ' A virtual book's mapping must not be listed among the workbook imports.
            Dim workbookImports As DataTable = CLS_EXCEL_IMPORT_LIST.getAllBookList()
            Assert.Equal(0, workbookImports.Rows.Count)

            ' The stored mapping is found by its book code, 40.
            Dim configId As Integer = CInt(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar("SELECT Id FROM CONF_IMPORT_EXCEL WHERE CVE_BLOQ = 40", [GLOBAL].CONFIG.SystemConnectionString))
            Dim excel As New CLS_EXCEL_IMPORT_CNF(7, configId, "Cuentas")
            Assert.Equal("Hoja2", excel.WorkSheetName)
            Assert.Equal(40, excel.bookCode)
            Assert.Equal({0, 2}, excel.ColumnCode)
            Assert.Equal({"Cuenta", "Nada", "Saldo_Final"}, excel.ColumnName)
            Assert.Equal({"S", "N", "S"}, excel.IncludeColumn)
            ' Asking for the same id under template 8 must fail, so the id is bound to template 7.
            Assert.Throws(Of Exception)(Function() New CLS_EXCEL_IMPORT_CNF(8, configId, "Cuentas"))
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

End Class

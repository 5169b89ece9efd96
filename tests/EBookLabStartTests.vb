Imports System.Reflection
Imports System.Windows.Forms
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.WinForms.Welravia.Forms
Imports Xunit

''' <summary>
''' 001 behind its configuration file (whose layout is a hidden string): the main window on a
''' project's databases, its options, and the saved import mappings, through the SQL Server stand-in.
''' </summary>
<Collection("SQL Server")>
Public Class EBookLabStartTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub TheMainWindowLoadsOnTheProjectsDatabases()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Dim previousDesignMode As Boolean = LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = _sql.CreateProjectDatabase("LabWelravia", "Welravia"),
                                                     .SystemConnectionString = _sql.CreateProjectDatabase("LabSystem", "eBook")}
            Call New CLS_ClientConfiguration().Save(New CLS_WelraviaConfigurationInfo With {.ClientName = "Laboratorio Central"})
            LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = False
            ' The steps of Sub Main after the configuration is read.
            Using main As New MainRibbonForm()
                main.ReloadConfiguration()
                main.Show()
                Application.DoEvents()
                ' Load has run to its end: the client is configured, so no dialog was needed.
                Assert.True(main.Visible)
                Assert.True(LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode)
                Assert.Equal([GLOBAL].CONFIG.SystemConnectionString, [GLOBAL].CONFIG.CONN_STRING_BOOK)
            End Using
        Finally
            [GLOBAL].CONFIG = previous
            ' Load sets this process-wide flag; the other tests run without it.
            LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode = previousDesignMode
        End Try
    End Sub

    <Fact>
    Public Sub ANewProjectsFirstStartAsksForTheClientAndSavesTheAnswer()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Dim previousDesignMode As Boolean = LORVAVEX.MINETRA.CoreFoundation.eBook.ModFunciones.DesignMode
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = _sql.CreateProjectDatabase("LabNewWelravia", "Welravia"),
                                                     .SystemConnectionString = _sql.CreateProjectDatabase("LabNewSystem", "eBook")}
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
            Dim system As String = _sql.CreateProjectDatabase("LabEditor", "eBook")
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = system}
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(
                "INSERT INTO CONF_BLOQ (NOMBRE, ESTATUS, TAB_ENC, TAB_DET) VALUES ('CUENTAS', 0, 'CTAS_ENC', 'CTAS_DET'); " &
                "CREATE TABLE CTAS_ENC (REFERENCIA NVARCHAR(20), CUENTA NVARCHAR(10), SUBCUENTA NVARCHAR(10)); " &
                "INSERT INTO CTAS_ENC VALUES ('R1', '20', '1'), ('R2', '10', '3'), ('R3', '10', '2'); " &
                "CREATE TABLE CONF_TAB (lngRef INT, TABLERO NVARCHAR(100), DESCRIPCION NVARCHAR(100)); " &
                "INSERT INTO TABLEROCONTROL (ID_AREA, ARCHIVO_CONFIGURACION, ARCHIVO_BASE) VALUES (1, 'CONF_TAB', 5); " &
                "INSERT INTO TABLERO_NIVELES (ID_AREA, ORDEN, nombre_campo, tipo) VALUES (1, 2, 'SUBCUENTA', 'NIVEL'), (1, 1, 'CUENTA', 'NIVEL'); " &
                "INSERT INTO TALD015 (ARCHIVO_BASE, REFENCIA, TIPODATO, CUENTA, SUBCUENTA) VALUES (5, 'AB', 'TEXTO', '10', '2')", system)
            Using boxes As New MessageBoxes(), editor As New TableEditorForm()
                editor.SetAreaId(1)
                editor.Show()
                Application.DoEvents()

                Assert.Equal("Referencias : 10.2.AB", editor.Controls.Find("TitleLabel", True).Single().Text)
                Dim base = CType(GetType(TableEditorForm).GetField("dtAyudaGrid", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(editor), DataTable)
                Assert.Equal({"R3", "R2", "R1"}, base.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("REFERENCIA"))))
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
            Dim empty = Assert.Throws(Of Exception)(Sub() Call New clsOption("").PerformOption())
            Assert.Equal("La opción no tiene asignado un libro ni una pantalla.", empty.Message)
            Dim unknown = Assert.Throws(Of Exception)(Sub() Call New clsOption(ePREFIX_LNK.eBOOK_Clientes).PerformOption())
            Assert.Equal("No existe el libro Clientes.", unknown.Message)
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub AVirtualBooksMappingIsSavedOverItsOldOneAndIsNoWorkbookImport()
        Dim previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = _sql.CreateProjectDatabase("LabImports", "eBook")}
            Dim settingsBook As Integer = CLS_CONFIGIMPORTEXCEL.getBookId()
            Assert.True(settingsBook > 0)
            Assert.Equal(settingsBook, CLS_CONFIGIMPORTEXCEL.getBookId())

            Dim saved As New CLS_FILE_VIRTUAL_CNF With {.BookName = "Cuentas", .bookCode = 40, .templateCode = 7, .WorkSheetName = "Hoja1",
                                                        .lastFileImported = "cuentas.xls", .lastImportDate = New Date(2024, 3, 1),
                                                        .ColumnCode = {0, 2}, .IncludeColumn = {"S", "N", "S"}, .ColumnName = {"Cuenta", "Nada", "Saldo_Final"},
                                                        .ColumnType = {"T", "T", "N"}, .KeyColumn = {"S", "", ""}, .OriginalName = {"A", "B", "C"}}
            saved.saveConf()
            saved.WorkSheetName = "Hoja2"
            saved.saveConf()
            Dim workbookImports As DataTable = CLS_EXCEL_IMPORT_LIST.getAllBookList()
            Assert.Equal(0, workbookImports.Rows.Count)

            Dim configId As Integer = CInt(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar("SELECT Id FROM CONF_IMPORT_EXCEL WHERE CVE_BLOQ = 40", [GLOBAL].CONFIG.SystemConnectionString))
            Dim excel As New CLS_EXCEL_IMPORT_CNF(7, configId, "Cuentas")
            Assert.Equal("Hoja2", excel.WorkSheetName)
            Assert.Equal(40, excel.bookCode)
            Assert.Equal({0, 2}, excel.ColumnCode)
            Assert.Equal({"Cuenta", "Nada", "Saldo_Final"}, excel.ColumnName)
            Assert.Equal({"S", "N", "S"}, excel.IncludeColumn)
            Assert.Throws(Of Exception)(Function() New CLS_EXCEL_IMPORT_CNF(8, configId, "Cuentas"))
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

End Class

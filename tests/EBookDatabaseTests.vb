Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports BusinessLayer = LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

<Collection("SQL Server")>
Public Class EBookDatabaseTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub AnInternalBookIsRegisteredWithItsTableAndDefaultRows()
        Dim ConnectionString As String = _sql.CreateDatabase("eBook")
        Using connection As New SqlConnection(ConnectionString)
            connection.Open()
            Using create As New SqlCommand(
                "CREATE TABLE CONF_BLOQ (CVE_BLOQ INT IDENTITY(1,1) PRIMARY KEY, NOMBRE NVARCHAR(100), DES_BLOQ NVARCHAR(255), CVE_DOC INT, FECHA_CREA DATETIME, FECHA_CIERRE DATETIME, " &
                "FOLIO_INI INT, FOLIO_ACT INT, ESTATUS INT, ULT_USUARIO NVARCHAR(50), FECHA_MOD DATETIME, REPORTE1 NVARCHAR(255), REPORTE2 NVARCHAR(255), POSICION INT, MENSUAL BIT, " &
                "PROC_OPCIONAL NVARCHAR(255), PARAM_OPCIONAL NVARCHAR(255), PROC_OBLIGATORIO NVARCHAR(255), PARAM_OBLIGATORIO NVARCHAR(255), BOOKVIRTUAL BIT, WORKSPACE BIT, INTERNO BIT, " &
                "EXCEL BIT, NOMBRE_PARCIAL1 NVARCHAR(100), NOMBRE_PARCIAL2 NVARCHAR(100), NOMBRE_PARCIAL3 NVARCHAR(100), NOMBRE_PARCIAL4 NVARCHAR(100), NOMBRE_PARCIAL5 NVARCHAR(100), " &
                "LISTA_TAREAS1 INT, LISTA_TAREAS2 INT, CARPETA NVARCHAR(255), TAB_ENC NVARCHAR(128), TAB_DET NVARCHAR(128), IsForModule BIT, ModuleName NVARCHAR(100), " &
                "IdObjetoObligatorio INT, PROJECT_ID INT, SOBRENOMBRE NVARCHAR(100)); " &
                "CREATE TABLE PLANTILLA (CVE_DOC INT IDENTITY(1,1) PRIMARY KEY, DESC_DOC NVARCHAR(100), VERSION NVARCHAR(50), TIPO INT, ULT_USUARIO NVARCHAR(50), FECHA_MOD DATETIME); " &
                "CREATE TABLE PLANTILLA_CAMPOS (ID INT IDENTITY(1,1) PRIMARY KEY, CVE_DOC INT, NOMBRE_CAMPO NVARCHAR(128), DESCRIPCION NVARCHAR(255), SECCION NVARCHAR(1), " &
                "TIPO_CAMPO NVARCHAR(50), LONGITUD INT, OBLIGATORIO BIT, INDICE INT, COORD_X INT, COORD_Y INT, ANCHO INT, ID_AYUDA INT, LETRA NVARCHAR(50), " &
                "VALOR_DEFAULT NVARCHAR(255), SOLO_LECTURA BIT, UNICO BIT, CAMPO_BASE INT); " &
                "CREATE TABLE TABEST (ID INT IDENTITY(1,1) PRIMARY KEY, CODIGO NVARCHAR(50), DESCRIPCION NVARCHAR(255), TABLA NVARCHAR(128), CAMPO1 NVARCHAR(128), " &
                "CAMPO2 NVARCHAR(128), CAMPO3 NVARCHAR(128), ENCABEZADO1 NVARCHAR(100), ENCABEZADO2 NVARCHAR(100), ENCABEZADO3 NVARCHAR(100))", connection)
                create.ExecuteNonQuery()
            End Using
        End Using

        Dim Previous As CLS_Config99 = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = ConnectionString}
            Dim Months As New CLS_MesesBAL()
            Dim Structure_ As CLS_BookStructure = Months.GetBookStructure("Pruebas")
            Structure_.Book.TemplateId = Structure_.Template.Save()
            Dim BookId As Integer = New CLS_Conf_Bloq(ConnectionString).Insert(Structure_.Book)
            Dim Tables As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Tables.CreateTabEnc(Structure_.Book.HeaderTableName, Structure_.Book.TemplateId)

            ' A fixed-table book is found by name, and its table is the book name.
            Assert.Equal(BookId, New CLS_Conf_Bloq(ConnectionString).GetBookId("Meses"))
            Assert.Equal("Meses", Tables.GetHeaderTableName("Meses"))

            ' The default rows are added once: installing them again adds none.
            Months.InsertaRegistrosDefault()
            Months.InsertaRegistrosDefault()
            Dim Rows As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT Mes, Nombre FROM [Meses] ORDER BY Mes", ConnectionString)
            Assert.Equal(12, Rows.Rows.Count)
            Assert.Equal("Diciembre", CStr(Rows.Rows(11)("Nombre")))

            ' A template field added later becomes a column of the existing table.
            Dim Template As New BusinessLayer.CLS_Template(Structure_.Book.TemplateId)
            Template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Abreviatura", .FieldType = TemplateFieldType.VarChar, .Length = 3, .SectionType = "E"c})
            Template.Save()
            Assert.True(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM [Meses]", ConnectionString).Columns.Contains("Abreviatura"))

            ' The help over the months book is created once and then updated in place.
            Dim HelpId As Integer = Months.CreateOrUpdateHelperMonths()
            Assert.Equal(HelpId, Months.CreateOrUpdateHelperMonths())
            Assert.Equal("Meses", New CLS_HELP().FindBy(New CLS_TabEstInfo With {.Id = HelpId})(0).TableName)
        Finally
            [GLOBAL].CONFIG = Previous
        End Try
    End Sub
End Class

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports BusinessLayer = LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports Xunit

''' <summary>
''' The system-book verification pumps window messages (Application.DoEvents), so these tests run
''' alone, never beside tests that show forms.
''' </summary>
<CollectionDefinition("eBook database", DisableParallelization:=True)>
Public Class EBookDatabaseCollection
    Implements ICollectionFixture(Of SqlServerFixture)
End Class

''' <summary>
''' In the eBook database collection, which never runs in parallel with other collections and shares
''' one SqlServerFixture.
''' </summary>
<Collection("eBook database")>
Public Class EBookDatabaseTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub AnInternalBookIsRegisteredWithItsTableAndDefaultRows()
        ' Each test builds its own database through CreateBookDatabase.
        Dim ConnectionString As String = CreateBookDatabase("eBook")
        ' CONFIG and gUsuario are global; both are restored in Finally whether or not the test
        ' passes.
        Dim Previous As CLS_Config99 = [GLOBAL].CONFIG
        Dim PreviousUser As LORVAVEX.EVRERA.Classes.CLS_USUARIO = [GLOBAL].gUsuario
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = ConnectionString}
            [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.Login = "ana"}
            Dim Months As New CLS_MesesBAL()
            ' The template is saved first so that its Id is on the book before the book row is
            ' inserted and the header table is created from that template.
            Dim Structure_ As CLS_BookStructure = Months.GetBookStructure("Pruebas")
            Structure_.Book.TemplateId = Structure_.Template.Save()
            Dim BookId As Integer = New CLS_Conf_Bloq(ConnectionString).Insert(Structure_.Book)
            Dim Tables As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Tables.CreateTabEnc(Structure_.Book.HeaderTableName, Structure_.Book.TemplateId)

            ' A fixed-table book is found by name, and its table is the book name.
            Assert.Equal(BookId, New CLS_Conf_Bloq(ConnectionString).GetBookId("Meses"))
            ' The book is found as "Meses", not by the "Pruebas" passed to GetBookStructure, and
            ' its header table carries that same name.
            Assert.Equal("Meses", Tables.GetHeaderTableName("Meses"))

            ' The default rows are added once: installing them again adds none.
            Months.InsertaRegistrosDefault()
            ' The second call adds nothing: there are still 12 rows ordered by Mes, and the
            ' twelfth is Diciembre.
            Months.InsertaRegistrosDefault()
            Dim Rows As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT Mes, Nombre FROM [Meses] ORDER BY Mes", ConnectionString)
            Assert.Equal(12, Rows.Rows.Count)
            Assert.Equal("Diciembre", CStr(Rows.Rows(11)("Nombre")))

            ' A template field added later becomes a column of the existing table.
            Dim Template As New BusinessLayer.CLS_Template(Structure_.Book.TemplateId)
            Template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Abreviatura", .FieldType = TemplateFieldType.VarChar, .Length = 3, .SectionType = "E"c})
            ' Saving the reloaded template with the new section "E" field adds an Abreviatura
            ' column to the existing Meses table.
            Template.Save()
            Assert.True(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM [Meses]", ConnectionString).Columns.Contains("Abreviatura"))

            ' A system book's fields are saved again when its version rises, from 1.9 to 1.10.
            Dim Fields As New CLS_Template_Field_Collection
            Fields.Add(New CLS_Template_Fields With {.FieldName = "Clave", .FieldType = TemplateFieldType.VarChar, .Length = 10, .SectionType = "E"c})
            Dim Created As Boolean
            ' Versions are compared as numbers, not as text: 1.10 is above 1.9 even though "1.10"
            ' sorts before "1.9" as text. So the second call saves the fields again, and that adds
            ' the Nota column.
            CLS_InternalBook_StructVerification.VerifyBookStruct("Prueba", "Prueba", Fields, "1.9", True, Created)
            Fields.Add(New CLS_Template_Fields With {.FieldName = "Nota", .FieldType = TemplateFieldType.VarChar, .Length = 10, .SectionType = "E"c})
            CLS_InternalBook_StructVerification.VerifyBookStruct("Prueba", "Prueba", Fields, "1.10", True, Created)
            Assert.True(LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable("SELECT * FROM [Prueba]", ConnectionString).Columns.Contains("Nota"))

            ' The help over the months book is created once and then updated in place.
            Dim HelpId As Integer = Months.CreateOrUpdateHelperMonths()
            ' The second call returns the same help Id, and FindBy with that Id returns a row
            ' whose TableName is Meses.
            Assert.Equal(HelpId, Months.CreateOrUpdateHelperMonths())
            Assert.Equal("Meses", New CLS_HELP().FindBy(New CLS_TabEstInfo With {.Id = HelpId})(0).TableName)
        Finally
            [GLOBAL].CONFIG = Previous
            [GLOBAL].gUsuario = PreviousUser
        End Try
    End Sub

    <Fact>
    Public Sub AUserLayoutIsPreferredToTheDefaultOneAndProjectVariablesAreFoundByTheirNames()
        Dim ConnectionString As String = CreateBookDatabase("eBookLayouts")
        Dim PreviousConfig As CLS_Config99 = [GLOBAL].CONFIG
        Dim PreviousUser As LORVAVEX.EVRERA.Classes.CLS_USUARIO = [GLOBAL].gUsuario
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.SystemConnectionString = ConnectionString}
            [GLOBAL].gUsuario = New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.Login = "ana", .Iniciales = "ANA"}
            Dim Verification As New CLS_InternalBook_StructVerification()
            Verification.ExecuteBookVerification()

            Dim Layouts As New InternalBooks.CLS_eControlLayout_BAL()
            Layouts.SaveDefaultLayout(New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info With {.FormName = "Clientes", .LayoutName = "Grid", .ExtraKey = "", .LayoutXml = "<default/>"})
            ' With only the default saved, GetLayoutXml returns the default.
            Assert.Equal("<default/>", Layouts.GetLayoutXml("Clientes", "Grid", ""))
            Layouts.SaveUserLayout("ana", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info With {.FormName = "Clientes", .LayoutName = "Grid", .ExtraKey = "", .LayoutXml = "<ana/>"})
            Layouts.SaveUserLayout("ana", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info With {.FormName = "Clientes", .LayoutName = "Grid", .ExtraKey = "", .LayoutXml = "<ana2/>"})
            ' GetLayoutXml takes no user, yet it returns the layout saved for ana, the login
            ' signed in above, in place of the default. The second SaveUserLayout replaced the
            ' first, so <ana2/> comes back, not <ana/>.
            Assert.Equal("<ana2/>", Layouts.GetLayoutXml("Clientes", "Grid", ""))
            ' A layout under another extra key is a layout of its own.
            Layouts.SaveUserLayout("ana", New LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info With {.FormName = "Clientes", .LayoutName = "Grid", .ExtraKey = "B", .LayoutXml = "<b/>"})
            ' The layout saved under ExtraKey "B" leaves the "" layout as it was.
            Assert.Equal("<ana2/>", Layouts.GetLayoutXml("Clientes", "Grid", ""))
            Assert.True(Layouts.ExistsDefaultLayout("Clientes", "Grid", ""))
            ' The default and the user layout are separate records with different Ids.
            Assert.NotEqual(Layouts.GetDefaultLayoutId("Clientes", "Grid", ""), Layouts.GetUserLayoutId("ana", "Clientes", "Grid", ""))

            Dim Variables As New InternalBooks.CLS_ProjectVariableBAL()
            ' The variable is keyed by program, section and variable name; its NumeroValue of 7
            ' reads back as 7.0.
            Variables.Save(New LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProjectVariableInfo With {.ProgramName = "SIE_CNG", .SectionName = "E01", .VariableName = "Mes", .VariableType = "N", .NumeroValue = 7})
            Dim Stored = Variables.GetProjectVariable("SIE_CNG", "E01", "Mes")
            Assert.Equal(7.0, Stored.NumeroValue)
            ' The new database holds only the variable just saved.
            Assert.Equal(1, Variables.GetAllProjectVariables().Count)
        Finally
            [GLOBAL].CONFIG = PreviousConfig
            [GLOBAL].gUsuario = PreviousUser
        End Try
    End Sub

    ''' <summary>
    ''' A database made by the eBook script that CoreFoundation applies to a project's system
    ''' database, with one password table listed.
    ''' </summary>
    Private Function CreateBookDatabase(ByVal Name As String) As String
        ' CreateDatabase gives an empty database; its schema comes from the script embedded in the
        ' assembly that holds CLS_MAESTRA.
        Dim ConnectionString As String = _sql.CreateDatabase(Name)
        Dim Assembly = GetType(CLS_MAESTRA).Assembly
        ' First picks the first resource name ending in .eBook.sql, ignoring case, and throws if
        ' there is none.
        Dim Resource As String = Assembly.GetManifestResourceNames().First(Function(Item) Item.EndsWith(".eBook.sql", StringComparison.OrdinalIgnoreCase))
        Using Reader As New IO.StreamReader(Assembly.GetManifestResourceStream(Resource))
            ' The whole script text is sent as a single command.
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(Reader.ReadToEnd(), ConnectionString)
        End Using
        ' A single TABPASS row lists USUARIO as the password table, under code USR.
        LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO TABPASS (CODIGO, DESCRIPCION, TABLA) VALUES ('USR', 'Usuarios', 'USUARIO')", ConnectionString)
        Return ConnectionString
    End Function
End Class

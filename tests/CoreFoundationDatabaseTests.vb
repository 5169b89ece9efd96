Imports LORVAVEX
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports Xunit

''' <summary>
''' CoreFoundation's notifications and process results kept in DbMinetra, and the bitácora of the
''' Welravia database, on the SQL Server stand-in.
''' </summary>
<Collection("SQL Server")>
Public Class CoreFoundationDatabaseTests

    ''' <summary>
    ''' The shared SQL Server fixture of the collection; each test makes its own uniquely named
    ''' databases on it.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    ''' <summary>Runs Work with user AR signed in and the DbMinetra connection checked.</summary>
    Private Sub WithDbMinetra(ByVal Work As Action)
        ' The signed-in user and the DbMinetra flag are process-wide, so Work runs between a save
        ' and a restore of both.
        Dim PreviousUser = [GLOBAL].gUsuario, PreviousFlag = [GLOBAL].ConnectionExistsDbMinetra
        Try
            ' The initials are dot-separated, and the notification log expects their first part,
            ' "MX", as the company code.
            [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 7, .Login = "ana", .Iniciales = "MX.NTE.AR"}
            ' Setting the flag to SI matters: the notification test shows that with it set to NO,
            ' GetId returns 0.
            [GLOBAL].ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.SI
            Work()
        Finally
            [GLOBAL].gUsuario = PreviousUser
            [GLOBAL].ConnectionExistsDbMinetra = PreviousFlag
        End Try
    End Sub

    <Fact>
    Public Sub ANotificationSavedInDbMinetraIsLoggedReadBackByItsIdAndRenamed()
        Dim DbMinetra As String = _sql.CreateProjectDatabase("NotificationsM", "DbMinetra")
        WithDbMinetra(Sub()
                          Dim Notifications As New CLS_Notificacion_BAL
                          ' Three rows are inserted first, so the saved notification does not get
                          ' the table's first identity and the id checks cannot pass by chance.
                          SqlHelper.ExecuteNonQuery("INSERT INTO ciNotificaciones (Notificaciones_Codigo) VALUES ('A'), ('B'), ('C')", DbMinetra)
                          ' The apostrophe in the name must come through the save and the read
                          ' unchanged.
                          Dim Id As Integer = Notifications.Save(New CLS_Notificacion_Info With {.NotificationCode = "CIERRE", .ProcessCode = "NOM01", .Name = "Cierre de O'Neil",
                                                                             .SendingMethod = CLS_Notificacion_Info.eSendingMethod.Smtp, .AttachResult = True,
                                                                             .NumberFieldsToDisplay = 5}, DbMinetra)

                          ' The id Save returns must equal the id GetId finds for the code CIERRE.
                          Assert.Equal(Notifications.GetId("CIERRE", DbMinetra), Id)
                          Dim Read = Notifications.GetEntityObject(Id, DbMinetra)
                          Assert.Equal("Cierre de O'Neil", Read.Name)
                          Assert.Equal(CLS_Notificacion_Info.eSendingMethod.Smtp, Read.SendingMethod)
                          Assert.True(Read.AttachResult)
                          Assert.Equal(5, Read.NumberFieldsToDisplay)
                          ' The log keeps the row as created, with the company part of the user's initials.
                          Assert.Equal("MX", CStr(SqlHelper.ExecuteScalar("SELECT Notificaciones_CodigoEmpresa FROM ciNotificaciones_log WHERE Notificaciones_Id = " & Read.Id, DbMinetra)))
                          ' Renamed, the same row takes the new name.
                          Read.Name = "Cierre mensual"
                          ' Saving the object read back returns the same id, so the row is updated
                          ' in place.
                          Assert.Equal(Id, Notifications.Save(Read, DbMinetra))
                          Assert.Equal("Cierre mensual", Notifications.GetEntityObject(Id, DbMinetra).Name)
                          ' With no sending method, it reads back so.
                          Read.SendingMethod = CLS_Notificacion_Info.eSendingMethod.NoAplica
                          Notifications.Save(Read, DbMinetra)
                          Assert.Equal(CLS_Notificacion_Info.eSendingMethod.NoAplica, Notifications.GetEntityObject(Id, DbMinetra).SendingMethod)

                          ' Until the DbMinetra connection is checked nothing is read from it.
                          [GLOBAL].ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.NO
                          ' With the flag set to NO, GetId gives 0 even though the CIERRE row
                          ' exists.
                          Assert.Equal(0, Notifications.GetId("CIERRE", DbMinetra))
                      End Sub)
    End Sub

    <Fact>
    Public Sub WithConfigCorpNamingDbMinetraTheStartSetsItsFlagAndANotificationIsReadBack()
        _sql.CreateProjectDatabase("StartM", "DbMinetra")
        ' The temp path is a base name; the file written from it is deleted in the Finally as File
        ' & ".cfg".
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), "ConfigCorp-" & Guid.NewGuid().ToString("N"))
        ' The DbMinetra settings are written by one instance and read later through another one
        ' over the same file.
        Call New CLS_ConfigCorp(File) With {.DbMinetraServer = "127.0.0.1," & _sql.Server.Port, .DbMinetraUser = "sa", .DbMinetraPassword = "sa", .DbMinetraDataBase = "StartM"}.Save()
        Dim PreviousCorp = [GLOBAL].CONFIG_CORP, PreviousFlag = [GLOBAL].ConnectionExistsDbMinetra, PreviousUser = [GLOBAL].gUsuario
        Try
            [GLOBAL].CONFIG_CORP = New CLS_ConfigCorp(File)
            ' The flag starts at NO, so only the start steps below can set it to SI.
            [GLOBAL].ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.NO
            ' The steps of Sub Main (009 and 001) after the configuration is read.
            [GLOBAL].CONFIG_CORP.Read()
            ' HasConnectionDbMinetra's Boolean is turned into SI or NO, as the flag expects.
            [GLOBAL].ConnectionExistsDbMinetra = If(LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer.CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra(), CLS_ENUMERATORS.eBoolean.SI, CLS_ENUMERATORS.eBoolean.NO)
            Assert.Equal(CLS_ENUMERATORS.eBoolean.SI, [GLOBAL].ConnectionExistsDbMinetra)

            [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 7, .Login = "ana", .Iniciales = "MX.NTE.AR"}
            ' The connection string comes from the configuration read from the file, not from the
            ' fixture.
            Dim DbMinetra As String = [GLOBAL].CONFIG_CORP.DbMinetraConnectionString
            Dim Notifications As New CLS_Notificacion_BAL
            Notifications.Save(New CLS_Notificacion_Info With {.NotificationCode = "ALTA", .ProcessCode = "VTA01", .Name = "Alta de cliente"}, DbMinetra)
            Assert.Equal("Alta de cliente", Notifications.GetEntityObject(Notifications.GetId("ALTA", DbMinetra), DbMinetra).Name)
        Finally
            [GLOBAL].CONFIG_CORP = PreviousCorp
            [GLOBAL].ConnectionExistsDbMinetra = PreviousFlag
            [GLOBAL].gUsuario = PreviousUser
            IO.File.Delete(File & ".cfg")
        End Try
    End Sub

    <Fact>
    Public Sub AProcessResultSavedInDbMinetraIsReadBackWithItsOwnDetailRows()
        Dim DbMinetra As String = _sql.CreateProjectDatabase("ResultsM", "DbMinetra")
        WithDbMinetra(Sub()
                          Dim Results As New CLS_ResultadoProceso_BAL
                          Dim Payroll As New CLS_ResultadoProceso_Info("NOM01") With {.ExecutionKey = "NOM01|2024-03", .Caption = "Nómina de marzo", .SuccessExecution = True, .ProjectId = 41}
                          For Each Name In {"Ana", "Luis"}
                              Payroll.FieldsRelations.Add(New CLS_ResultadoProceso_Info.CLS_FieldRelation_Info With {.DetExecutionKey = "NOM01|2024-03", .DetData0 = Name})
                          Next
                          ' A second result, with its own detail row, is saved first, so the two
                          ' results share the detail table. Reading NOM01 must still return only
                          ' its own two rows.
                          Dim Other As New CLS_ResultadoProceso_Info("INV01") With {.ExecutionKey = "INV01|2024-03", .ProjectId = 41}
                          Other.FieldsRelations.Add(New CLS_ResultadoProceso_Info.CLS_FieldRelation_Info With {.DetExecutionKey = "INV01|2024-03", .DetData0 = "Tornillos"})
                          Results.Save(Other, DbMinetra)
                          Dim PayrollId As Integer = Results.Save(Payroll, DbMinetra)

                          ' The execution key "NOM01|2024-03" must match exactly one result.
                          Dim Read = Assert.Single(Results.GetProcessResultAndDetails("NOM01|2024-03", DbMinetra))
                          Assert.Equal(PayrollId, Read.Id)
                          Assert.Equal("Nómina de marzo", Read.Caption)
                          Assert.True(Read.SuccessExecution)
                          ' The detail rows come back in the order they were added.
                          Assert.Equal({"Ana", "Luis"}, Read.FieldsRelations.Select(Function(d) d.DetData0).ToArray())
                          ' The same key under project 42 gives Nothing, because the result was
                          ' saved for project 41.
                          Assert.Null(Results.GetProcessResult("NOM01|2024-03", 42, DbMinetra))
                      End Sub)
    End Sub

    <Fact>
    Public Sub ABitacoraEntryIsReadBackByTypeAndMessageAndCountedForTheProject()
        Dim Welravia As String = _sql.CreateProjectDatabase("BitacoraE", "Welravia")
        Dim DbMinetra As String = _sql.CreateProjectDatabase("BitacoraM", "DbMinetra")
        ' Three globals are changed below and restored in the Finally.
        Dim PreviousConfig = [GLOBAL].CONFIG, PreviousCorp = [GLOBAL].CONFIG_CORP, PreviousProduct = [GLOBAL].SateliteProductName
        Try
            ' ProjectCode "41" is the value that must appear in each statistics row.
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = Welravia, .ProjectCode = "41"}
            [GLOBAL].CONFIG_CORP = New CLS_ConfigCorp("ConfigCorp") With {.DbMinetraServer = "127.0.0.1," & _sql.Server.Port, .DbMinetraUser = "sa", .DbMinetraPassword = "sa", .DbMinetraDataBase = "BitacoraM"}
            ' SateliteProductName becomes each entry's module, Nomina.
            [GLOBAL].SateliteProductName = "Nomina"
            Dim User As New Classes.CLS_USUARIO With {.ID = 7, .Login = "ana"}
            Dim Log As New CLS_Bitacora
            ' The first push, a Warning with form xNOM100 and element Book, returns its id. The
            ' second push has the same message but the Operations type.
            Dim Id As Integer = Log.PushBitacora(User, CLS_BitacoraInfo.eType.Warning, "Cierre de mes", "xNOM100", CLS_OptionTypeInfo.eMinetraElement.Book)
            Log.PushBitacora(User, CLS_BitacoraInfo.eType.Operations, "Cierre de mes", "xNOM100")

            ' Filtering by Warning and the message leaves only the first entry.
            Dim Entry = Assert.Single(Log.GetBitacora(Date.Today, Now, CLS_BitacoraInfo.eType.Warning, "Cierre de mes"))
            Assert.Equal(Id, Entry.Id)
            Assert.Equal(7, Entry.UserId)
            Assert.Equal("ana", Entry.UsrNameBita)
            Assert.Equal("Nomina", Entry.ModuBita)
            Assert.Equal("xNOM100", Entry.FormBita)
            Assert.Equal(CInt(CLS_OptionTypeInfo.eMinetraElement.Book), Entry.ElmtBita)
            ' The simple report for user "7" holds both entries whatever their type.
            Assert.Equal(2, Log.GetSimpleReport(Date.Today, Now, "7").Rows.Count)
            Dim Statistics As DataTable = SqlHelper.ExecuteDatatable("SELECT PROJECTCODE, LOGIN, MODULO FROM ARK_BITACORA_ESTADISTICAS", DbMinetra)
            ' Each push adds a statistics row in DbMinetra. Both rows join project code 41, the
            ' user's login and the module Nomina.
            Assert.Equal({"41|ana|Nomina", "41|ana|Nomina"}, Statistics.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray())
        Finally
            [GLOBAL].CONFIG = PreviousConfig
            [GLOBAL].CONFIG_CORP = PreviousCorp
            [GLOBAL].SateliteProductName = PreviousProduct
        End Try
    End Sub

End Class

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.DataLayer
''' <summary>
''' The book registry, table CONF_BLOQ: one row per book with its template and its header and
''' detail table names. A deleted book stays with ESTATUS Inactive.
''' </summary>
Public Class CLS_Conf_Bloq
    ''' <summary>
    ''' Registry table that every query in this class reads or writes.
    ''' </summary>
    Public Const TABLE_NAME As String = "CONF_BLOQ"

    ''' <summary>
    ''' Columns of CONF_BLOQ.
    ''' </summary>
    Public Class FieldName
        ''' <summary>
        ''' Key column. Parameters leaves it out, so Insert reads the new value back through
        ''' SCOPE_IDENTITY and Update uses it only in its WHERE clause.
        ''' </summary>
        Public Const Id As String = "CVE_BLOQ"
        Public Const Name As String = "NOMBRE"
        Public Const Description As String = "DES_BLOQ"
        Public Const TemplateId As String = "CVE_DOC"
        Public Const CreateDate As String = "FECHA_CREA"
        Public Const CloseDate As String = "FECHA_CIERRE"
        Public Const InitialFolio As String = "FOLIO_INI"
        Public Const ActualFolio As String = "FOLIO_ACT"
        ''' <summary>
        ''' Holds the eStatus value as an integer. The active-only queries compare it with
        ''' CInt(eStatus.Active), and DeleteLogic writes CInt(eStatus.Inactive).
        ''' </summary>
        Public Const Status As String = "ESTATUS"
        Public Const LastUser As String = "ULT_USUARIO"
        ''' <summary>
        ''' Parameters always writes the current time here, so the LastModification carried by the
        ''' entity is never stored.
        ''' </summary>
        Public Const LastModification As String = "FECHA_MOD"
        Public Const Report1 As String = "REPORTE1"
        Public Const Report2 As String = "REPORTE2"
        Public Const Position As String = "POSICION"
        Public Const IsMonthlyBook As String = "MENSUAL"
        Public Const OptionalProcess As String = "PROC_OPCIONAL"
        Public Const OptionalParameters As String = "PARAM_OPCIONAL"
        Public Const MandatoryProcess As String = "PROC_OBLIGATORIO"
        Public Const MandatoryParameters As String = "PARAM_OBLIGATORIO"
        Public Const IsVirtualBook As String = "BOOKVIRTUAL"
        Public Const IsWorkSpace As String = "WORKSPACE"
        Public Const IsInternalBook As String = "INTERNO"
        Public Const IsExcelBook As String = "EXCEL"
        Public Const PartialName1 As String = "NOMBRE_PARCIAL1"
        Public Const PartialName2 As String = "NOMBRE_PARCIAL2"
        Public Const PartialName3 As String = "NOMBRE_PARCIAL3"
        Public Const PartialName4 As String = "NOMBRE_PARCIAL4"
        Public Const PartialName5 As String = "NOMBRE_PARCIAL5"
        Public Const TaskList1 As String = "LISTA_TAREAS1"
        Public Const TaskList2 As String = "LISTA_TAREAS2"
        Public Const Folder As String = "CARPETA"
        ''' <summary>
        ''' Header and detail table names; Insert fills both with derived names when either one is
        ''' blank.
        ''' </summary>
        Public Const HeaderTableName As String = "TAB_ENC"
        Public Const DetailTableName As String = "TAB_DET"
        ''' <summary>
        ''' Read by ToBook but absent from Parameters, so Insert and Update never write it.
        ''' </summary>
        Public Const ProjectId As String = "PROJECT_ID"
        Public Const Sobrenombre As String = "SOBRENOMBRE"
    End Class

    ''' <summary>
    ''' Takes the system connection only when the global CONFIG object exists; otherwise
    ''' ConnectionString stays Nothing until it is set.
    ''' </summary>
    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' Connection used by every query here, except GetSimpleHelpTable(String) when that method is
    ''' given a non-blank one.
    ''' </summary>
    Public Property ConnectionString As String

    ''' <summary>
    ''' There is no status filter, so an inactive book is returned too. When no row has the Id,
    ''' FirstBook gives an empty book with Id 0.
    ''' </summary>
    Public Function GetBook(ByVal BookId As Integer) As CLS_BookInfo
        Return FirstBook(SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} = @id", TABLE_NAME, FieldName.Id), ConnectionString, New SqlParameter("@id", BookId)))
    End Function

    ''' <summary>
    ''' Looks up the trimmed name, reading Nothing as "", among active books only. If several active
    ''' rows share the name, FirstBook keeps the first one returned.
    ''' </summary>
    Public Function GetBook(ByVal BookName As String) As CLS_BookInfo
        Return FirstBook(SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} = @name AND {2} = @active", TABLE_NAME, FieldName.Name, FieldName.Status),
                                                    ConnectionString, New SqlParameter("@name", If(BookName, String.Empty).Trim), New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active))))
    End Function

    ''' <summary>
    ''' Id of the active book named BookName, or 0.
    ''' </summary>
    Public Function GetBookId(ByVal BookName As String) As Integer
        ' ExecuteScalar yields the first column of the first row, so with duplicate active names
        ' only one Id comes back.
        Dim Value As Object = SqlHelper.ExecuteScalar(String.Format("SELECT {0} FROM {1} WHERE {2} = @name AND {3} = @active", FieldName.Id, TABLE_NAME, FieldName.Name, FieldName.Status),
                                                      ConnectionString, New SqlParameter("@name", If(BookName, String.Empty).Trim), New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active)))
        ' No matching row gives Nothing and a NULL key gives DBNull; both end as 0.
        If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
        Return CInt(Value)
    End Function

    ''' <summary>
    ''' Registers Book and returns its Id. A book without table names is given the default ones
    ''' (formatted with its Id), both in the registry and in Book.
    ''' </summary>
    Public Function Insert(ByVal Book As CLS_BookInfo) As Integer
        ' The same parameter list supplies both the column list (SourceColumn) and the value list
        ' (ParameterName), so the two stay in step: NOMBRE pairs with @p0, DES_BLOQ with @p1, and
        ' so on.
        Dim Values As List(Of SqlParameter) = Parameters(Book)
        ' SCOPE_IDENTITY in the same batch returns the identity value created by this INSERT.
        Dim Sql As String = String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT SCOPE_IDENTITY()", TABLE_NAME,
                                          String.Join(", ", Values.Select(Function(p) p.SourceColumn)), String.Join(", ", Values.Select(Function(p) p.ParameterName)))
        ' SCOPE_IDENTITY comes back as a numeric value, hence the CInt.
        Dim NewId As Integer = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Values.ToArray))
        ' If either name is blank, both are replaced with derived names, even one that was given.
        ' Otherwise Book is left unchanged, its Id included.
        If String.IsNullOrWhiteSpace(Book.HeaderTableName) OrElse String.IsNullOrWhiteSpace(Book.DetailTableName) Then
            ' Id is set first so that the names derived from Book below are built with the new Id.
            Book.Id = NewId
            Book.HeaderTableName = CLS_MAESTRA.HeaderTableOf(Book)
            Book.DetailTableName = CLS_MAESTRA.DetailTableOf(Book)
            ' A second statement stores the derived names, so the registry row and Book end with
            ' the same table names.
            SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} = @header, {2} = @detail WHERE {3} = @id", TABLE_NAME, FieldName.HeaderTableName, FieldName.DetailTableName, FieldName.Id),
                                      ConnectionString, New SqlParameter("@header", Book.HeaderTableName), New SqlParameter("@detail", Book.DetailTableName), New SqlParameter("@id", NewId))
        End If
        ' Returns the new Id whichever branch ran.
        Return NewId
    End Function

    Public Function Update(ByVal Book As CLS_BookInfo) As Integer
        Dim Values As List(Of SqlParameter) = Parameters(Book)
        Dim Sql As String = String.Format("UPDATE {0} SET {1} WHERE {2} = @id", TABLE_NAME,
                                          String.Join(", ", Values.Select(Function(p) p.SourceColumn & " = " & p.ParameterName)), FieldName.Id)
        Values.Add(New SqlParameter("@id", Book.Id))
        Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Values.ToArray)
    End Function

    ''' <summary>
    ''' Marks the book Inactive; its tables and records stay.
    ''' </summary>
    Public Function DeleteLogic(ByVal BookId As Integer) As Integer
        ' Only ESTATUS changes. GetBook(Integer) still finds the book, while the name lookups and
        ' the active-only lists no longer do.
        Return SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} = @inactive WHERE {2} = @id", TABLE_NAME, FieldName.Status, FieldName.Id), ConnectionString,
                                         New SqlParameter("@inactive", CInt(CLS_BookInfo.eStatus.Inactive)), New SqlParameter("@id", BookId))
    End Function

    ''' <summary>
    ''' Books matching the values set in Book: Id, Name and Description (contained), template and
    ''' header table; unset values (0 or empty) do not filter.
    ''' </summary>
    Public Function FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return Search(Book, False)
    End Function

    ''' <summary>
    ''' As FindBy, among the active books only.
    ''' </summary>
    Public Function SimpleHelp_FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return Search(Book, True)
    End Function

    ''' <summary>
    ''' Returns active books only, sorted by NOMBRE. The columns are a subset of CONF_BLOQ, and
    ''' ToBook can still map such rows because it skips missing columns.
    ''' </summary>
    Public Function GetBookSimpleReport() As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1}, {2}, {3}, {4}, {5} FROM {6} WHERE {7} = @active ORDER BY {1}",
                                                        FieldName.Id, FieldName.Name, FieldName.Description, FieldName.TemplateId, FieldName.HeaderTableName, FieldName.DetailTableName,
                                                        TABLE_NAME, FieldName.Status), ConnectionString, New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active)))
    End Function

    ''' <summary>
    ''' Id, name and description of the active books, read through ConnectionString when one is
    ''' given and through this object's connection otherwise.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal ConnectionString As String) As DataTable
        ' A blank or whitespace argument falls back to this object's connection. The parameter
        ' shadows the property, hence Me.
        Dim Connection As String = If(String.IsNullOrWhiteSpace(ConnectionString), Me.ConnectionString, ConnectionString)
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM {3} WHERE {4} = @active ORDER BY {1}", FieldName.Id, FieldName.Name, FieldName.Description, TABLE_NAME, FieldName.Status),
                                          Connection, New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active)))
    End Function

    ''' <summary>
    ''' Same columns as the other overload, limited to active books of template TemplateId and read
    ''' through this object's connection.
    ''' </summary>
    Public Function GetSimpleHelpTable(ByVal TemplateId As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM {3} WHERE {4} = @active AND {5} = @template ORDER BY {1}", FieldName.Id, FieldName.Name, FieldName.Description,
                                                        TABLE_NAME, FieldName.Status, FieldName.TemplateId),
                                          ConnectionString, New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active)), New SqlParameter("@template", TemplateId))
    End Function

    ''' <summary>
    ''' Id of the first document of the book's header table that meets FilterString (a SQL
    ''' condition on the header columns), or 0.
    ''' </summary>
    Public Function GetNumDocFromFilter(ByVal BookId As Integer, ByVal FilterString As String) As Integer
        ' Uses GetBook by Id, so an inactive book is still searched; an unknown Id returns 0.
        Dim Book As CLS_BookInfo = GetBook(BookId)
        If Book.Id <= 0 Then Return 0
        Dim Header As String = CLS_MAESTRA.HeaderTableOf(Book)
        ' Ordering by KEY_COLUMN makes TOP 1 the lowest key that meets the filter. With a blank
        ' FilterString it is the lowest key in the table.
        Dim Sql As String = String.Format("SELECT TOP 1 {0} FROM {1}", CLS_MAESTRA.KEY_COLUMN, CLS_MAESTRA.QuoteName(Header))
        ' FilterString is inserted into the statement as written, so it must be a valid condition
        ' on the header table's columns.
        If Not String.IsNullOrWhiteSpace(FilterString) Then Sql &= " WHERE " & FilterString
        Dim Value As Object = SqlHelper.ExecuteScalar(Sql & " ORDER BY " & CLS_MAESTRA.KEY_COLUMN, ConnectionString)
        ' An empty result or a NULL key gives 0, the same value as an unknown book.
        If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
        Return CInt(Value)
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the conditions collected below and maps every row of the result
    ''' with ToBook. The parameters are named, so their order does not need to match the conditions.
    ''' </summary>
    Private Function Search(ByVal Book As CLS_BookInfo, ByVal OnlyActive As Boolean) As List(Of CLS_BookInfo)
        Dim Conditions As New List(Of String)
        Dim Values As New List(Of SqlParameter)
        If Book.Id > 0 Then
            If Book.Id > 0 Then Conditions.Add(FieldName.Id & " = @id") : Values.Add(New SqlParameter("@id", Book.Id))
            ' Name and Description match as contained text: Name " ven " is trimmed and sent as
            ' "%ven%".
            If Not String.IsNullOrWhiteSpace(Book.Name) Then Conditions.Add(FieldName.Name & " LIKE @name") : Values.Add(New SqlParameter("@name", "%" & Book.Name.Trim & "%"))
            If Not String.IsNullOrWhiteSpace(Book.Description) Then Conditions.Add(FieldName.Description & " LIKE @desc") : Values.Add(New SqlParameter("@desc", "%" & Book.Description.Trim & "%"))
            If Book.TemplateId > 0 Then Conditions.Add(FieldName.TemplateId & " = @template") : Values.Add(New SqlParameter("@template", Book.TemplateId))
            ' The header table name is compared exactly, after trimming.
            If Not String.IsNullOrWhiteSpace(Book.HeaderTableName) Then Conditions.Add(FieldName.HeaderTableName & " = @header") : Values.Add(New SqlParameter("@header", Book.HeaderTableName.Trim))
        End If
        ' The status condition is added last and, like the others, joined with AND.
        If OnlyActive Then Conditions.Add(FieldName.Status & " = @active") : Values.Add(New SqlParameter("@active", CInt(CLS_BookInfo.eStatus.Active)))
        Dim Sql As String = "SELECT * FROM " & TABLE_NAME
        ' With no condition at all, the whole registry is read, still ordered by NOMBRE.
        If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
        Dim Table As DataTable = SqlHelper.ExecuteDatatable(Sql & " ORDER BY " & FieldName.Name, ConnectionString, Values.ToArray)
        Dim Result As New List(Of CLS_BookInfo)
        ' A Nothing table gives an empty list rather than Nothing.
        If Table IsNot Nothing Then
            For Each Row As DataRow In Table.Rows
                Result.Add(ToBook(Row))
            Next
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The book of the first row; an empty CLS_BookInfo (Id 0, no table names) when there is none,
    ''' as the callers of GetBook test the Id.
    ''' </summary>
    Private Shared Function FirstBook(ByVal Table As DataTable) As CLS_BookInfo
        ' A Nothing table and an empty one are handled alike.
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return New CLS_BookInfo With {.HeaderTableName = String.Empty, .DetailTableName = String.Empty}
        Return ToBook(Table.Rows(0))
    End Function

    ''' <summary>
    ''' The book of one CONF_BLOQ row; columns the row lacks or holds NULL keep the entity default.
    ''' </summary>
    Public Shared Function ToBook(ByVal Row As DataRow) As CLS_BookInfo
        Dim Book As New CLS_BookInfo
        ' Returns Nothing both when the row's table lacks the column and when the column holds
        ' DBNull. Each field below then keeps its entity default in either case, so rows from
        ' partial SELECTs can be mapped.
        Dim Value = Function(Column As String) As Object
                        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return Nothing
                        Return Row(Column)
                    End Function
        With Book
            ' Each column is looked up twice: once for the test and once for the conversion.
            If Value(FieldName.Id) IsNot Nothing Then .Id = CInt(Value(FieldName.Id))
            ' Name, description, last user and the two table names are trimmed; the other strings
            ' are kept as stored.
            If Value(FieldName.Name) IsNot Nothing Then .Name = CStr(Value(FieldName.Name)).Trim
            If Value(FieldName.Description) IsNot Nothing Then .Description = CStr(Value(FieldName.Description)).Trim
            If Value(FieldName.TemplateId) IsNot Nothing Then .TemplateId = CInt(Value(FieldName.TemplateId))
            If Value(FieldName.CreateDate) IsNot Nothing Then .CreateDate = CDate(Value(FieldName.CreateDate))
            If Value(FieldName.CloseDate) IsNot Nothing Then .CloseDate = CDate(Value(FieldName.CloseDate))
            If Value(FieldName.InitialFolio) IsNot Nothing Then .InitialFolio = CInt(Value(FieldName.InitialFolio))
            If Value(FieldName.ActualFolio) IsNot Nothing Then .ActualFolio = CInt(Value(FieldName.ActualFolio))
            ' ESTATUS is read as an integer and cast to eStatus, matching how Parameters writes
            ' it.
            If Value(FieldName.Status) IsNot Nothing Then .Status = CType(CInt(Value(FieldName.Status)), CLS_BookInfo.eStatus)
            If Value(FieldName.LastUser) IsNot Nothing Then .LastUser = CStr(Value(FieldName.LastUser)).Trim
            If Value(FieldName.LastModification) IsNot Nothing Then .LastModification = CDate(Value(FieldName.LastModification))
            If Value(FieldName.Report1) IsNot Nothing Then .Report1 = CStr(Value(FieldName.Report1))
            If Value(FieldName.Report2) IsNot Nothing Then .Report2 = CStr(Value(FieldName.Report2))
            If Value(FieldName.Position) IsNot Nothing Then .Position = CInt(Value(FieldName.Position))
            If Value(FieldName.IsMonthlyBook) IsNot Nothing Then .isMonthlyBook = CBool(Value(FieldName.IsMonthlyBook))
            If Value(FieldName.OptionalProcess) IsNot Nothing Then .OptionalProcess = CStr(Value(FieldName.OptionalProcess))
            If Value(FieldName.OptionalParameters) IsNot Nothing Then .OptionalParameters = CStr(Value(FieldName.OptionalParameters))
            If Value(FieldName.MandatoryProcess) IsNot Nothing Then .MandatoryProcess = CStr(Value(FieldName.MandatoryProcess))
            If Value(FieldName.MandatoryParameters) IsNot Nothing Then .MandatoryParameters = CStr(Value(FieldName.MandatoryParameters))
            If Value(FieldName.IsVirtualBook) IsNot Nothing Then .IsVirtualBook = CBool(Value(FieldName.IsVirtualBook))
            If Value(FieldName.IsWorkSpace) IsNot Nothing Then .IsWorkSpace = CBool(Value(FieldName.IsWorkSpace))
            If Value(FieldName.IsInternalBook) IsNot Nothing Then .IsInternalBook = CBool(Value(FieldName.IsInternalBook))
            If Value(FieldName.IsExcelBook) IsNot Nothing Then .IsExcelBook = CBool(Value(FieldName.IsExcelBook))
            If Value(FieldName.PartialName1) IsNot Nothing Then .PartialName1 = CStr(Value(FieldName.PartialName1))
            If Value(FieldName.PartialName2) IsNot Nothing Then .PartialName2 = CStr(Value(FieldName.PartialName2))
            If Value(FieldName.PartialName3) IsNot Nothing Then .PartialName3 = CStr(Value(FieldName.PartialName3))
            If Value(FieldName.PartialName4) IsNot Nothing Then .PartialName4 = CStr(Value(FieldName.PartialName4))
            If Value(FieldName.PartialName5) IsNot Nothing Then .PartialName5 = CStr(Value(FieldName.PartialName5))
            If Value(FieldName.TaskList1) IsNot Nothing Then .TaskList1 = CInt(Value(FieldName.TaskList1))
            If Value(FieldName.TaskList2) IsNot Nothing Then .TaskList2 = CInt(Value(FieldName.TaskList2))
            If Value(FieldName.Folder) IsNot Nothing Then .Folder = CStr(Value(FieldName.Folder))
            If Value(FieldName.HeaderTableName) IsNot Nothing Then .HeaderTableName = CStr(Value(FieldName.HeaderTableName)).Trim
            If Value(FieldName.DetailTableName) IsNot Nothing Then .DetailTableName = CStr(Value(FieldName.DetailTableName)).Trim
            ' These three columns are named by CLS_BookInfo.FieldName rather than by this class's
            ' FieldName; Parameters writes them under the same names.
            If Value(CLS_BookInfo.FieldName.IsForModule) IsNot Nothing Then .IsForModule = CBool(Value(CLS_BookInfo.FieldName.IsForModule))
            If Value(CLS_BookInfo.FieldName.ModuleName) IsNot Nothing Then .ModuleName = CStr(Value(CLS_BookInfo.FieldName.ModuleName))
            If Value(CLS_BookInfo.FieldName.IdObjetoObligatorio) IsNot Nothing Then .IdObjetoObligatorio = CInt(Value(CLS_BookInfo.FieldName.IdObjetoObligatorio))
            If Value(FieldName.ProjectId) IsNot Nothing Then .projectId = CInt(Value(FieldName.ProjectId))
            If Value(FieldName.Sobrenombre) IsNot Nothing Then .sobrenombre = CStr(Value(FieldName.Sobrenombre))
        End With
        Return Book
    End Function

    ''' <summary>
    ''' One parameter per stored column, its column name in SourceColumn.
    ''' </summary>
    Private Shared Function Parameters(ByVal Book As CLS_BookInfo) As List(Of SqlParameter)
        ' Each parameter is named from the list's count before it is added, giving @p0, @p1 and so
        ' on in call order. A Nothing value is sent as DBNull.
        Dim Result As New List(Of SqlParameter)
        Dim Add = Sub(Column As String, Value As Object)
                      Result.Add(New SqlParameter("@p" & Result.Count, If(Value, DBNull.Value)) With {.SourceColumn = Column})
                  End Sub
        ' The order of these calls sets the order of the columns in Insert's column list and in
        ' Update's SET list.
        With Book
            Add(FieldName.Name, .Name)
            Add(FieldName.Description, .Description)
            Add(FieldName.TemplateId, .TemplateId)
            Add(FieldName.CreateDate, .CreateDate)
            Add(FieldName.CloseDate, .CloseDate)
            Add(FieldName.InitialFolio, .InitialFolio)
            Add(FieldName.ActualFolio, .ActualFolio)
            Add(FieldName.Status, CInt(.Status))
            Add(FieldName.LastUser, .LastUser)
            Add(FieldName.LastModification, Now)
            Add(FieldName.Report1, .Report1)
            Add(FieldName.Report2, .Report2)
            Add(FieldName.Position, .Position)
            Add(FieldName.IsMonthlyBook, .isMonthlyBook)
            Add(FieldName.OptionalProcess, .OptionalProcess)
            Add(FieldName.OptionalParameters, .OptionalParameters)
            Add(FieldName.MandatoryProcess, .MandatoryProcess)
            Add(FieldName.MandatoryParameters, .MandatoryParameters)
            Add(FieldName.IsVirtualBook, .IsVirtualBook)
            Add(FieldName.IsWorkSpace, .IsWorkSpace)
            Add(FieldName.IsInternalBook, .IsInternalBook)
            Add(FieldName.IsExcelBook, .IsExcelBook)
            Add(FieldName.PartialName1, .PartialName1)
            Add(FieldName.PartialName2, .PartialName2)
            Add(FieldName.PartialName3, .PartialName3)
            Add(FieldName.PartialName4, .PartialName4)
            Add(FieldName.PartialName5, .PartialName5)
            Add(FieldName.TaskList1, .TaskList1)
            Add(FieldName.TaskList2, .TaskList2)
            Add(FieldName.Folder, .Folder)
            Add(FieldName.HeaderTableName, .HeaderTableName)
            Add(FieldName.DetailTableName, .DetailTableName)
            Add(CLS_BookInfo.FieldName.IsForModule, .IsForModule)
            Add(CLS_BookInfo.FieldName.ModuleName, .ModuleName)
            Add(CLS_BookInfo.FieldName.IdObjetoObligatorio, .IdObjetoObligatorio)
            Add(FieldName.Sobrenombre, .sobrenombre)
        End With
        Return Result
    End Function
End Class
End Namespace

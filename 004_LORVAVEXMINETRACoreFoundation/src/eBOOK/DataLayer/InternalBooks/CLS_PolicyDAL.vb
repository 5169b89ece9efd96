Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The accounting policy schemes, table SPTGQ_POLICIES_CONFIG: which book and template each scheme
''' captures, and its running group folio.
''' </summary>
Public Class CLS_PolicyDAL
    ''' <summary>
    ''' Used unquoted in every statement of this class, with no book registry lookup.
    ''' </summary>
    Public Const TABLE_NAME As String = "SPTGQ_POLICIES_CONFIG"

    ''' <summary>
    ''' Takes the system connection string when the global configuration exists; otherwise
    ''' ConnectionString stays Nothing until the caller sets it.
    ''' </summary>
    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' The active schemes, by code.
    ''' </summary>
    Public Function GetAllConfigurations() As List(Of CLS_PolicyConfigInfo)
        ' Status is compared as the integer of eStatus.Activo, and Query orders the list by Code.
        Return ToList(Query(CLS_PolicyConfigInfo.FieldName.Status & " = @active", New SqlParameter("@active", CInt(CLS_PolicyConfigInfo.eStatus.Activo))))
    End Function

    Public Function GetPolicyInfo(ByVal ConfigId As Integer) As CLS_PolicyConfigInfo
        ' FirstOrDefault gives Nothing when no scheme has this Id.
        Return ToList(Query(CLS_PolicyConfigInfo.FieldName.Id & " = @id", New SqlParameter("@id", ConfigId))).FirstOrDefault
    End Function

    Public Function GetPolicyInfo(ByVal Code As String) As CLS_PolicyConfigInfo
        ' The code is trimmed, with Nothing counting as empty, before the exact match.
        Return ToList(Query(CLS_PolicyConfigInfo.FieldName.Code & " = @code", New SqlParameter("@code", If(Code, String.Empty).Trim))).FirstOrDefault
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Returns only Id, Code and Name of the active schemes; placeholder {1} is reused in ORDER
        ' BY, so rows sort by Code.
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM {3} WHERE {4} = @active ORDER BY {1}", CLS_PolicyConfigInfo.FieldName.Id, CLS_PolicyConfigInfo.FieldName.Code,
                                                        CLS_PolicyConfigInfo.FieldName.Name, TABLE_NAME, CLS_PolicyConfigInfo.FieldName.Status),
                                          ConnectionString, New SqlParameter("@active", CInt(CLS_PolicyConfigInfo.eStatus.Activo)))
    End Function

    Public Function Insert(ByVal Policy As CLS_PolicyConfigInfo) As Integer
        ' Each parameter carries its column in SourceColumn, so the column list and the value list
        ' come from one array and stay aligned. Id is left out and filled by the identity.
        Dim Parameters As SqlParameter() = Values(Policy)
        Dim Sql As String = String.Format("INSERT INTO {0} ({1}) VALUES ({2}); SELECT SCOPE_IDENTITY()", TABLE_NAME, String.Join(", ", Parameters.Select(Function(p) p.SourceColumn)),
                                          String.Join(", ", Parameters.Select(Function(p) p.ParameterName)))
        ' SCOPE_IDENTITY comes back as a decimal, which CInt turns into the new Id; Policy.Id
        ' itself is not set.
        Return CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Parameters))
    End Function

    Public Function Update(ByVal Policy As CLS_PolicyConfigInfo) As Integer
        Dim Parameters As New List(Of SqlParameter)(Values(Policy))
        ' Every column from Values is rewritten, code and name included. @id is appended after the
        ' text is built, as the last parameter.
        Dim Sql As String = String.Format("UPDATE {0} SET {1} WHERE {2} = @id", TABLE_NAME, String.Join(", ", Parameters.Select(Function(p) p.SourceColumn & " = " & p.ParameterName)), CLS_PolicyConfigInfo.FieldName.Id)
        Parameters.Add(New SqlParameter("@id", Policy.Id))
        ' Returns the rows written, which is 0 when no scheme has Policy.Id.
        Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray)
    End Function

    ''' <summary>
    ''' The distinct values of the scheme's group field in its book (header or detail table, after
    ''' the field's section), for choosing the documents of a group.
    ''' </summary>
    Public Function GetGroupHelpDocuments(ByVal Policy As CLS_PolicyConfigInfo, ByVal Fields As List(Of CLS_PolicyFieldConfigInfo)) As DataTable
        ' Returns Nothing, not an empty table, when the policy, the field list or a group field is
        ' missing. Find takes the first field marked IsGroup.
        If Policy Is Nothing OrElse Fields Is Nothing Then Return Nothing
        Dim Group As CLS_PolicyFieldConfigInfo = Fields.Find(Function(f) f.IsGroup)
        If Group Is Nothing Then Return Nothing
        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq(ConnectionString).GetBook(Policy.BookId)
        ' A book whose Id is 0 or less counts as not found.
        If Book.Id <= 0 Then Return Nothing
        ' Section type D, in any case, selects the detail table; any other value, blank included,
        ' selects the header table.
        Dim Table As String = If(String.Equals(Group.SectionType, "D", StringComparison.OrdinalIgnoreCase), CLS_MAESTRA.DetailTableOf(Book), CLS_MAESTRA.HeaderTableOf(Book))
        Dim Column As String = CLS_MAESTRA.QuoteName(Group.FieldName)
        ' Field and table names pass through QuoteName. NULL values are left out, and each
        ' remaining value comes back once, sorted.
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT DISTINCT {0} FROM {1} WHERE {0} IS NOT NULL ORDER BY {0}", Column, CLS_MAESTRA.QuoteName(Table)), ConnectionString)
    End Function

    Private Function Query(ByVal Where As String, ByVal ParamArray Parameters() As SqlParameter) As DataTable
        ' The statement always contains WHERE, so every caller passes a condition; rows are
        ' ordered by Code.
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} ORDER BY {2}", TABLE_NAME, Where, CLS_PolicyConfigInfo.FieldName.Code), ConnectionString, Parameters)
    End Function

    Private Shared Function ToList(ByVal Table As DataTable) As List(Of CLS_PolicyConfigInfo)
        Dim Result As New List(Of CLS_PolicyConfigInfo)
        ' A Nothing table gives an empty list, not Nothing.
        If Table Is Nothing Then Return Result
        For Each Row As DataRow In Table.Rows
            Dim Info As New CLS_PolicyConfigInfo
            With Info
                ' Id is read without a NULL check; the other columns keep the entity's defaults
                ' when they hold NULL.
                .Id = CInt(Row(CLS_PolicyConfigInfo.FieldName.Id))
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.Code)) Then .Code = CStr(Row(CLS_PolicyConfigInfo.FieldName.Code)).Trim
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.Name)) Then .Name = CStr(Row(CLS_PolicyConfigInfo.FieldName.Name)).Trim
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.Status)) Then .Status = CType(CInt(Row(CLS_PolicyConfigInfo.FieldName.Status)), CLS_PolicyConfigInfo.eStatus)
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.BookId)) Then .BookId = CInt(Row(CLS_PolicyConfigInfo.FieldName.BookId))
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.TemplateId)) Then .TemplateId = CInt(Row(CLS_PolicyConfigInfo.FieldName.TemplateId))
                ' The folio is read as Long.
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.ActualFolio)) Then .ActualFolio = CLng(Row(CLS_PolicyConfigInfo.FieldName.ActualFolio))
                If Not IsDBNull(Row(CLS_PolicyConfigInfo.FieldName.AccountingSystemId)) Then .AccountingSystemId = CInt(Row(CLS_PolicyConfigInfo.FieldName.AccountingSystemId))
            End With
            Result.Add(Info)
        Next
        Return Result
    End Function

    Private Shared Function Values(ByVal Policy As CLS_PolicyConfigInfo) As SqlParameter()
        With Policy
            ' A Nothing code or name is sent as an empty string, and status as its integer value.
            ' The array order sets the column order for both Insert and Update.
            Return {New SqlParameter("@code", If(.Code, String.Empty)) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.Code},
                    New SqlParameter("@name", If(.Name, String.Empty)) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.Name},
                    New SqlParameter("@status", CInt(.Status)) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.Status},
                    New SqlParameter("@book", .BookId) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.BookId},
                    New SqlParameter("@template", .TemplateId) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.TemplateId},
                    New SqlParameter("@folio", .ActualFolio) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.ActualFolio},
                    New SqlParameter("@system", .AccountingSystemId) With {.SourceColumn = CLS_PolicyConfigInfo.FieldName.AccountingSystemId}}
        End With
    End Function
End Class
End Namespace

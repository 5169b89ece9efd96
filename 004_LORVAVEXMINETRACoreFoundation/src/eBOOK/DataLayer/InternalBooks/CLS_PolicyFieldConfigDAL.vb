Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The fields of each accounting policy scheme, table SPTGQ_POLICIES_FIELDSINCONFIG: which book
''' field is the group, the charge, the credit and the capture Id.
''' </summary>
Public Class CLS_PolicyFieldConfigDAL
    ''' <summary>
    ''' Named directly in the SQL text, without quoting.
    ''' </summary>
    Public Const TABLE_NAME As String = "SPTGQ_POLICIES_FIELDSINCONFIG"

    ''' <summary>
    ''' Takes the system connection string when the global configuration is loaded; otherwise the
    ''' caller must set ConnectionString.
    ''' </summary>
    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    Public Function GetFieldsConfiguration(ByVal ConfigurationId As String) As List(Of CLS_PolicyFieldConfigInfo)
        ' The string Id goes through Val before CInt, so "12" and " 12 " both give 12. Text
        ' without a leading number gives 0, which matches only a scheme with Id 0. Rows come back
        ' in Id order.
        Dim Table As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} = @config ORDER BY {2}", TABLE_NAME, CLS_PolicyFieldConfigInfo.DBFieldName.ConfigurationId,
                                                                          CLS_PolicyFieldConfigInfo.DBFieldName.Id), ConnectionString, New SqlParameter("@config", CInt(Val(ConfigurationId))))
        Dim Result As New List(Of CLS_PolicyFieldConfigInfo)
        ' A Nothing table gives an empty list.
        If Table Is Nothing Then Return Result
        For Each Row As DataRow In Table.Rows
            ' A NULL flag reads as False. Any other value goes through CBool, so a set bit or a
            ' non-zero number reads as True.
            Dim Flag = Function(Column As String) Not IsDBNull(Row(Column)) AndAlso CBool(Row(Column))
            ' Texts are trimmed and NULL becomes empty; Id and ConfigurationId are read without
            ' NULL checks.
            Result.Add(New CLS_PolicyFieldConfigInfo With {
                .Id = CInt(Row(CLS_PolicyFieldConfigInfo.DBFieldName.Id)),
                .ConfigurationId = CInt(Row(CLS_PolicyFieldConfigInfo.DBFieldName.ConfigurationId)),
                .FieldName = If(IsDBNull(Row(CLS_PolicyFieldConfigInfo.DBFieldName.FieldName)), String.Empty, CStr(Row(CLS_PolicyFieldConfigInfo.DBFieldName.FieldName)).Trim),
                .FieldType = If(IsDBNull(Row(CLS_PolicyFieldConfigInfo.DBFieldName.FieldType)), String.Empty, CStr(Row(CLS_PolicyFieldConfigInfo.DBFieldName.FieldType)).Trim),
                .SectionType = If(IsDBNull(Row(CLS_PolicyFieldConfigInfo.DBFieldName.SectionType)), String.Empty, CStr(Row(CLS_PolicyFieldConfigInfo.DBFieldName.SectionType)).Trim),
                .IsGroup = Flag(CLS_PolicyFieldConfigInfo.DBFieldName.IsGroupField),
                .IsCharge = Flag(CLS_PolicyFieldConfigInfo.DBFieldName.IsChargeField),
                .IsCredit = Flag(CLS_PolicyFieldConfigInfo.DBFieldName.IsCreditField),
                .IsIdCaptura = Flag(CLS_PolicyFieldConfigInfo.DBFieldName.IsIdCaptura)})
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Deletes every field of scheme ConfigurationId; returns the rows deleted.
    ''' </summary>
    Public Function ClearFields(ByVal ConfigurationId As Integer) As Integer
        ' Returns 0 when the scheme has no fields; no other table is touched.
        Return SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1} = @config", TABLE_NAME, CLS_PolicyFieldConfigInfo.DBFieldName.ConfigurationId), ConnectionString,
                                         New SqlParameter("@config", ConfigurationId))
    End Function

    Public Function Insert(ByVal Field As CLS_PolicyFieldConfigInfo) As Integer
        ' The column list and the VALUES placeholders are written in the same order, and the
        ' placeholders match the parameters below by name.
        Dim Sql As String = String.Format("INSERT INTO {0} ({1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}) VALUES (@config, @name, @type, @section, @group, @charge, @credit, @capture); SELECT SCOPE_IDENTITY()",
                                          TABLE_NAME, CLS_PolicyFieldConfigInfo.DBFieldName.ConfigurationId, CLS_PolicyFieldConfigInfo.DBFieldName.FieldName, CLS_PolicyFieldConfigInfo.DBFieldName.FieldType,
                                          CLS_PolicyFieldConfigInfo.DBFieldName.SectionType, CLS_PolicyFieldConfigInfo.DBFieldName.IsGroupField, CLS_PolicyFieldConfigInfo.DBFieldName.IsChargeField,
                                          CLS_PolicyFieldConfigInfo.DBFieldName.IsCreditField, CLS_PolicyFieldConfigInfo.DBFieldName.IsIdCaptura)
        With Field
            ' Nothing texts are sent as empty strings and the four flags as Boolean parameters.
            ' The identity from SCOPE_IDENTITY is written into Field.Id before it is returned.
            .Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, New SqlParameter("@config", .ConfigurationId), New SqlParameter("@name", If(.FieldName, String.Empty)),
                                               New SqlParameter("@type", If(.FieldType, String.Empty)), New SqlParameter("@section", If(.SectionType, String.Empty)),
                                               New SqlParameter("@group", .IsGroup), New SqlParameter("@charge", .IsCharge), New SqlParameter("@credit", .IsCredit),
                                               New SqlParameter("@capture", .IsIdCaptura)))
            Return .Id
        End With
    End Function
End Class
End Namespace

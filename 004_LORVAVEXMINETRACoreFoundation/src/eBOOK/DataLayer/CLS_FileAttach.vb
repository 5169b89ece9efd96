Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.DataLayer
''' <summary>
''' Files attached to a program section (ProgramSec) and one of its records (IdSec), in table
''' FILEATTACH.
''' </summary>
Public Class CLS_FileAttach
    ''' <summary>
    ''' Every query in this class uses this table except the template update.
    ''' </summary>
    Public Const TABLE_NAME As String = "FILEATTACH"
    ''' <summary>
    ''' Only UpdatedbEf_TempCrystal writes to this table.
    ''' </summary>
    Public Const CRYSTAL_TEMPLATES_TABLE As String = "Ef_TempCrystal"

    ''' <summary>
    ''' ToInfo reads result columns by these names, so they must match the names in INFO_COLUMNS and
    ''' the SQL text.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const FileName As String = "FileName"
        Public Const FileData As String = "FileData"
        Public Const FileSize As String = "FileSize"
        Public Const AttachDate As String = "AttachDate"
        Public Const ContentType As String = "ContentType"
        Public Const ProgramSec As String = "ProgramSec"
        Public Const IdSec As String = "IdSec"
    End Class

    ''' <summary>
    ''' Every column but the file's bytes.
    ''' </summary>
    Private Const INFO_COLUMNS As String = "Id, FileName, FileSize, AttachDate, ContentType, ProgramSec, IdSec"

    ''' <summary>
    ''' When the global configuration is missing, ConnectionString stays Nothing until the caller
    ''' sets it; every method passes it to SqlHelper.
    ''' </summary>
    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' The first file attached to ProgramSec and SectionId, or Nothing.
    ''' </summary>
    Public Function GetFileAttach(ByVal ProgramSec As String, ByVal SectionId As Integer, ByVal IncludeFileData As Boolean) As CLS_FileAttachInfo
        ' LastRecord False makes the query pick the lowest Id.
        Return GetFileAttach(ProgramSec, SectionId, IncludeFileData, False)
    End Function

    ''' <summary>
    ''' The first (or, with LastRecord, the last) file attached to ProgramSec and SectionId, or Nothing.
    ''' </summary>
    Public Function GetFileAttach(ByVal ProgramSec As String, ByVal SectionId As Integer, ByVal IncludeFileData As Boolean, ByVal LastRecord As Boolean) As CLS_FileAttachInfo
        ' TOP 1 with ORDER BY Id picks the lowest Id, or the highest with DESC: for rows with Ids
        ' 4, 9 and 12 in one section the result is 4, or 12 with LastRecord. A Nothing ProgramSec
        ' is sent as an empty string, which matches empty values, not NULL ones.
        Dim Sql As String = String.Format("SELECT TOP 1 {0} FROM {1} WHERE ProgramSec = @program AND IdSec = @idsec ORDER BY Id{2}", Columns(IncludeFileData), TABLE_NAME, If(LastRecord, " DESC", String.Empty))
        ' First gives Nothing when no row matches.
        Return First(SqlHelper.ExecuteDatatable(Sql, ConnectionString, New SqlParameter("@program", If(ProgramSec, String.Empty)), New SqlParameter("@idsec", SectionId)))
    End Function

    Public Function GetFileAttach(ByVal Id As Integer, ByVal IncludeFileData As Boolean) As CLS_FileAttachInfo
        ' Nothing when no row has this Id; FileData is loaded only when IncludeFileData is set.
        Return First(SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM {1} WHERE Id = @id", Columns(IncludeFileData), TABLE_NAME), ConnectionString, New SqlParameter("@id", Id)))
    End Function

    Public Function GetFileData(ByVal Id As Integer) As Byte()
        ' Bytes turns both "no row" and a NULL FileData into Nothing.
        Return Bytes(SqlHelper.ExecuteScalar(String.Format("SELECT FileData FROM {0} WHERE Id = @id", TABLE_NAME), ConnectionString, New SqlParameter("@id", Id)))
    End Function

    ''' <summary>
    ''' The bytes of the file attached to ProgramSec and IdSec: the last one when LastRecord is set,
    ''' the first one otherwise.
    ''' </summary>
    Public Function GetFileData(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal LastRecord As Boolean) As Byte()
        Return Bytes(SqlHelper.ExecuteScalar(String.Format("SELECT TOP 1 FileData FROM {0} WHERE ProgramSec = @program AND IdSec = @idsec ORDER BY Id{1}", TABLE_NAME, If(LastRecord, " DESC", String.Empty)),
                                             ConnectionString, New SqlParameter("@program", If(ProgramSec, String.Empty)), New SqlParameter("@idsec", IdSec)))
    End Function

    Public Function Insert(ByVal FileAttach As CLS_FileAttachInfo) As Integer
        ' The INSERT and SCOPE_IDENTITY run in one batch, so the identity returned is the new
        ' row's.
        Dim Sql As String = String.Format("INSERT INTO {0} (FileName, FileData, FileSize, AttachDate, ContentType, ProgramSec, IdSec) VALUES (@name, @data, @size, @date, @type, @program, @idsec); SELECT SCOPE_IDENTITY()", TABLE_NAME)
        ' The new Id is written back into FileAttach as well as returned.
        FileAttach.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Values(FileAttach)))
        Return FileAttach.Id
    End Function

    Public Function Update(ByVal FileAttach As CLS_FileAttachInfo) As Integer
        ' Every column of row FileAttach.Id is overwritten with the values Values builds for
        ' Insert; the result is the number of rows changed, 0 when no row has that Id.
        Dim Sql As String = String.Format("UPDATE {0} SET FileName = @name, FileData = @data, FileSize = @size, AttachDate = @date, ContentType = @type, ProgramSec = @program, IdSec = @idsec WHERE Id = @id", TABLE_NAME)
        Dim Parameters As New List(Of SqlParameter)(Values(FileAttach))
        Parameters.Add(New SqlParameter("@id", FileAttach.Id))
        Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray)
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        ' Returns the number of rows removed, 0 when no row has that Id.
        Return SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE Id = @id", TABLE_NAME), ConnectionString, New SqlParameter("@id", Id))
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Five columns without the file bytes, as a DataTable rather than info objects.
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT Id, FileName, ProgramSec, IdSec, AttachDate FROM {0} ORDER BY Id", TABLE_NAME), ConnectionString)
    End Function

    ''' <summary>
    ''' Files matching the values set in FileAttach (Id, ProgramSec, IdSec, FileName contained);
    ''' unset values do not filter.
    ''' </summary>
    Public Function FindBy(ByVal FileAttach As CLS_FileAttachInfo, ByVal IncludeFile As Boolean) As List(Of CLS_FileAttachInfo)
        ' Each condition is added together with its parameter, so every placeholder in the SQL has
        ' a value.
        Dim Conditions As New List(Of String)
        Dim Parameters As New List(Of SqlParameter)
        ' A Nothing FileAttach, or one with nothing set, adds no condition and returns every row.
        If FileAttach IsNot Nothing Then
            ' Id and IdSec filter only when above 0, so 0 means unset.
            If FileAttach.Id > 0 Then Conditions.Add("Id = @id") : Parameters.Add(New SqlParameter("@id", FileAttach.Id))
            If Not String.IsNullOrWhiteSpace(FileAttach.ProgramSec) Then Conditions.Add("ProgramSec = @program") : Parameters.Add(New SqlParameter("@program", FileAttach.ProgramSec))
            If FileAttach.IdSec > 0 Then Conditions.Add("IdSec = @idsec") : Parameters.Add(New SqlParameter("@idsec", FileAttach.IdSec))
            ' The name is wrapped in % on both sides, so "inv" matches "invoice.pdf".
            If Not String.IsNullOrWhiteSpace(FileAttach.FileName) Then Conditions.Add("FileName LIKE @name") : Parameters.Add(New SqlParameter("@name", "%" & FileAttach.FileName.Trim & "%"))
        End If
        Dim Sql As String = String.Format("SELECT {0} FROM {1}", Columns(IncludeFile), TABLE_NAME)
        If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
        ' Rows come back in Id order; no match gives an empty list, not Nothing.
        Dim Table As DataTable = SqlHelper.ExecuteDatatable(Sql & " ORDER BY Id", ConnectionString, Parameters.ToArray)
        Dim Result As New List(Of CLS_FileAttachInfo)
        If Table IsNot Nothing Then
            For Each Row As DataRow In Table.Rows
                Result.Add(ToInfo(Row))
            Next
        End If
        Return Result
    End Function

    ''' <summary>
    ''' As FindBy, without the files' bytes.
    ''' </summary>
    Public Function SimpleHelpFindBy(ByVal FileAttach As CLS_FileAttachInfo) As List(Of CLS_FileAttachInfo)
        Return FindBy(FileAttach, False)
    End Function

    ''' <summary>
    ''' Replaces the file of the Crystal report template IdTemplate; returns the rows written.
    ''' </summary>
    Public Function UpdatedbEf_TempCrystal(ByVal IdTemplate As Integer, ByVal FileData As Byte()) As Integer
        ' @data is typed varbinary(max), so a Nothing FileData is stored as NULL; the result is
        ' the rows changed, 0 when no template has IdTemplate.
        Return SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET FileData = @data WHERE Id = @id", CRYSTAL_TEMPLATES_TABLE), ConnectionString,
                                         New SqlParameter("@data", SqlDbType.VarBinary, -1) With {.Value = If(FileData, CType(DBNull.Value, Object))}, New SqlParameter("@id", IdTemplate))
    End Function

    ''' <summary>
    ''' FileData is added only on request, which is why ToInfo checks whether the column is present.
    ''' </summary>
    Private Shared Function Columns(ByVal IncludeFileData As Boolean) As String
        Return If(IncludeFileData, INFO_COLUMNS & ", FileData", INFO_COLUMNS)
    End Function

    ''' <summary>
    ''' Insert and Update share these parameters, so both write the same columns; Nothing strings
    ''' are stored as empty strings.
    ''' </summary>
    Private Shared Function Values(ByVal FileAttach As CLS_FileAttachInfo) As SqlParameter()
        Dim Data As Object = If(FileAttach.FileData, CType(DBNull.Value, Object))
        With FileAttach
            ' @size comes from the data when there is any: 2048 bytes of FileData give 2048
            ' whatever FileSize holds; without data the stored FileSize is used.
            Return {New SqlParameter("@name", If(.FileName, String.Empty)),
                    New SqlParameter("@data", SqlDbType.VarBinary, -1) With {.Value = Data},
                    New SqlParameter("@size", If(.FileData Is Nothing, .FileSize, .FileData.Length)),
                    New SqlParameter("@date", .AttachDate), New SqlParameter("@type", If(.ContentType, String.Empty)),
                    New SqlParameter("@program", If(.ProgramSec, String.Empty)), New SqlParameter("@idsec", .IdSec)}
        End With
    End Function

    ''' <summary>
    ''' Nothing for a missing table or no rows; otherwise only the first row is read.
    ''' </summary>
    Private Shared Function First(ByVal Table As DataTable) As CLS_FileAttachInfo
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return ToInfo(Table.Rows(0))
    End Function

    ''' <summary>
    ''' Id must not be NULL; other NULL columns leave their properties at their defaults.
    ''' </summary>
    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_FileAttachInfo
        Dim Info As New CLS_FileAttachInfo
        With Info
            .Id = CInt(Row(FieldName.Id))
            If Not IsDBNull(Row(FieldName.FileName)) Then .FileName = CStr(Row(FieldName.FileName))
            If Not IsDBNull(Row(FieldName.FileSize)) Then .FileSize = CInt(Row(FieldName.FileSize))
            If Not IsDBNull(Row(FieldName.AttachDate)) Then .AttachDate = CDate(Row(FieldName.AttachDate))
            If Not IsDBNull(Row(FieldName.ContentType)) Then .ContentType = CStr(Row(FieldName.ContentType))
            If Not IsDBNull(Row(FieldName.ProgramSec)) Then .ProgramSec = CStr(Row(FieldName.ProgramSec))
            If Not IsDBNull(Row(FieldName.IdSec)) Then .IdSec = CInt(Row(FieldName.IdSec))
            ' Queries without FileData leave FileData as Nothing.
            If Row.Table.Columns.Contains(FieldName.FileData) Then .FileData = Bytes(Row(FieldName.FileData))
        End With
        Return Info
    End Function

    ''' <summary>
    ''' Nothing stands for both a missing row and a NULL value.
    ''' </summary>
    Private Shared Function Bytes(ByVal Value As Object) As Byte()
        If Value Is Nothing OrElse IsDBNull(Value) Then Return Nothing
        Return DirectCast(Value, Byte())
    End Function
End Class
End Namespace

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.DataLayer
''' <summary>
''' Files kept in a field of a book record: one per book, section, row and field, in table
''' FILEFIELDATTACH.
''' </summary>
Public Class CLS_FileFieldAttachmentDAO
    Public Const TABLE_NAME As String = "FILEFIELDATTACH"
    ''' <summary>
    ''' One file is addressed by these four values; reads, Update and Delete share this condition
    ''' and Key supplies its parameters, so they all reach the same row.
    ''' </summary>
    Private Const KEY_CONDITION As String = "BookId = @book AND SectionType = @section AND RowId = @row AND FieldName = @field"

    Public Sub New()
        ' Without the global configuration, ConnectionString stays Nothing until the caller sets
        ' it.
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    ''' <summary>
    ''' Name of the file kept in the field, or String.Empty when there is none.
    ''' </summary>
    Public Function GetFileName(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As String
        ' ExecuteScalar gives Nothing when no row matches and DBNull for a NULL name; both become
        ' String.Empty.
        Dim Value As Object = SqlHelper.ExecuteScalar(String.Format("SELECT FileName FROM {0} WHERE {1}", TABLE_NAME, KEY_CONDITION), ConnectionString, Key(BookId, SectionType, RowId, FieldName))
        If Value Is Nothing OrElse IsDBNull(Value) Then Return String.Empty
        Return CStr(Value)
    End Function

    Public Function GetFileData(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As Byte()
        ' No stored file, or NULL data, gives Nothing.
        Dim Value As Object = SqlHelper.ExecuteScalar(String.Format("SELECT FileData FROM {0} WHERE {1}", TABLE_NAME, KEY_CONDITION), ConnectionString, Key(BookId, SectionType, RowId, FieldName))
        If Value Is Nothing OrElse IsDBNull(Value) Then Return Nothing
        Return DirectCast(Value, Byte())
    End Function

    Public Function Insert(ByVal File As CLS_FileFieldAttachInfo) As Integer
        ' The INSERT and SCOPE_IDENTITY run in one batch, so the identity read is the new row's;
        ' it is written back into File.Id and returned.
        Dim Sql As String = String.Format("INSERT INTO {0} (FileName, FileSize, FileData, UploadDate, ContentType, UserInitials, BookId, SectionType, RowId, FieldName) " &
                                          "VALUES (@name, @size, @data, @date, @type, @user, @book, @section, @row, @field); SELECT SCOPE_IDENTITY()", TABLE_NAME)
        File.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Values(File)))
        Return File.Id
    End Function

    ''' <summary>
    ''' Replaces the file kept in the field that File names (book, section, row and field).
    ''' </summary>
    Public Function Update(ByVal File As CLS_FileFieldAttachInfo) As Integer
        ' The key columns are left unchanged and locate the row; the result is the rows changed, 0
        ' when the field holds no file yet.
        Dim Sql As String = String.Format("UPDATE {0} SET FileName = @name, FileSize = @size, FileData = @data, UploadDate = @date, ContentType = @type, UserInitials = @user WHERE {1}", TABLE_NAME, KEY_CONDITION)
        Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Values(File))
    End Function

    Public Function Delete(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As Integer
        ' Returns the number of rows removed for this key.
        Return SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1}", TABLE_NAME, KEY_CONDITION), ConnectionString, Key(BookId, SectionType, RowId, FieldName))
    End Function

    Public Function Delete(ByVal AttachmentId As Integer) As Integer
        ' Removes by the row's own Id rather than by book, section, row and field.
        Return SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE Id = @id", TABLE_NAME), ConnectionString, New SqlParameter("@id", AttachmentId))
    End Function

    Private Shared Function Key(ByVal BookId As Integer, ByVal SectionType As String, ByVal RowId As Integer, ByVal FieldName As String) As SqlParameter()
        ' A Nothing SectionType or FieldName is sent as an empty string, so it matches rows stored
        ' with empty values, not NULL ones.
        Return {New SqlParameter("@book", BookId), New SqlParameter("@section", If(SectionType, String.Empty)), New SqlParameter("@row", RowId), New SqlParameter("@field", If(FieldName, String.Empty))}
    End Function

    ''' <summary>
    ''' Six value parameters followed by the four key parameters: Insert fills all ten columns, and
    ''' Update uses the key ones in its WHERE clause.
    ''' </summary>
    Private Shared Function Values(ByVal File As CLS_FileFieldAttachInfo) As SqlParameter()
        Dim Result As New List(Of SqlParameter)
        ' A Nothing FileData is stored as NULL through the varbinary(max) parameter; FileSize is
        ' written as given, not taken from the data length.
        Dim Data As Object = If(File.FileData, CType(DBNull.Value, Object))
        With File
            Result.Add(New SqlParameter("@name", If(.FileName, String.Empty)))
            Result.Add(New SqlParameter("@size", .FileSize))
            Result.Add(New SqlParameter("@data", SqlDbType.VarBinary, -1) With {.Value = Data})
            Result.Add(New SqlParameter("@date", .UploadDate))
            Result.Add(New SqlParameter("@type", If(.ContentType, String.Empty)))
            Result.Add(New SqlParameter("@user", If(.UserInitials, String.Empty)))
        End With
        Result.AddRange(Key(File.BookId, File.SectionType, File.RowId, File.FieldName))
        Return Result.ToArray
    End Function
End Class
End Namespace

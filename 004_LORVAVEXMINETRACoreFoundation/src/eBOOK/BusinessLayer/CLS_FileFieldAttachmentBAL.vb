Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects


Namespace eBook.BusinessLayer
''' <summary>
''' Business rules for a file attached to one field of a record, keyed by book id, section type, row
''' id and field name. All storage goes through the data object created in the constructor.
''' </summary>
Public Class CLS_FileFieldAttachmentBAL

#Region " Atributes "

    Private odtoFileFieldAttachment As CLS_FileFieldAttachmentDAO

#End Region

#Region " Constructors "

    Public Sub New()
        odtoFileFieldAttachment = New CLS_FileFieldAttachmentDAO()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' The value lives only on the data object. This class keeps no copy of its own.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return Me.odtoFileFieldAttachment.ConnectionString
        End Get
        Set(value As String)
            Me.odtoFileFieldAttachment.ConnectionString = value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Gets the file name form BDD, of field defined.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileName(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String) As String

        ' Save and UploadFile treat a null or empty result as "no attachment stored yet", and then
        ' insert instead of update.
        Return Me.odtoFileFieldAttachment.GetFileName(BookId, SectionType, RowId, FieldName)

    End Function

    ''' <summary>
    ''' Gets the file from server, of field defined.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileData(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String) As Byte()

        Return Me.odtoFileFieldAttachment.GetFileData(BookId, SectionType, RowId, FieldName)

    End Function

    ''' <summary>
    ''' Save the registry of file uploaded
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Save(FileFieldInfo As CLS_FileFieldAttachInfo) As Integer
        Try

            ' FileConfigurationIsValid either returns True or throws, so valid input always enters
            ' this branch and any failure reaches the Catch below.
            If Me.FileConfigurationIsValid(FileFieldInfo) Then
                Dim sFileName As String = GetFileName(FileFieldInfo.BookId, FileFieldInfo.SectionType, FileFieldInfo.RowId, FileFieldInfo.FieldName)
                If String.IsNullOrEmpty(sFileName) Then
                    Return Me.odtoFileFieldAttachment.Insert(FileFieldInfo)
                Else
                    Me.odtoFileFieldAttachment.Update(FileFieldInfo)
                    ' On update the returned value is the Id the caller passed in, not one read
                    ' back from the database.
                    Return FileFieldInfo.Id
                End If
            End If

        Catch ex As Exception
            ' Every failure, validation included, reaches the caller as a plain Exception whose
            ' message embeds the original one. The original type and inner exception are not kept.
            Dim sMessage As String = String.Format("An error have occurred with the insertion of the file attach. Error: {0}", ex.Message)
            Console.WriteLine(sMessage)
            Throw New Exception(sMessage)
        End Try
    End Function

    ''' <summary>
    ''' Delete the file defined
    ''' </summary>
    ''' <param name="BookId"></param>
    ''' <param name="SectionType"></param>
    ''' <param name="RowId"></param>
    ''' <param name="FieldName"></param>
    ''' <returns>1 Succesful or 0 not succeeded</returns>
    ''' <remarks></remarks>
    Public Function DeleteFile(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String) As Integer

        ' Removes by the same four-part key that GetFileName and Save use.
        Return Me.odtoFileFieldAttachment.Delete(BookId, SectionType, RowId, FieldName)

    End Function

    ''' <summary>
    ''' Delete the file defined
    ''' </summary>
    ''' <param name="AttachmentId"></param>
    ''' <returns>1 Succesful or 0 not succeeded</returns>
    ''' <remarks></remarks>
    Public Function DeleteFile(AttachmentId As Integer) As Integer

        Return Me.odtoFileFieldAttachment.Delete(AttachmentId)

    End Function

    ''' <summary>
    ''' Function that check if the user can perform the christening operation due
    ''' compliance with individual documentation business rules.
    ''' </summary>
    ''' <param name="FileFieldInfo">The info of the transfer file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FileConfigurationIsValid(FileFieldInfo As CLS_FileFieldAttachInfo) As Boolean

        ' Checks run in this order and stop at the first failure, whose message names this method
        ' after the bar. The result is never False. Id and UploadDate are not checked.
        If FileFieldInfo Is Nothing Then

            Throw New Exception("There is not information of the file attachment. | FileConfigurationIsValid")

        ElseIf FileFieldInfo.BookId <= 0 Then

            Throw New Exception("The attachment file should be related to a documentation. | FileConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FileFieldInfo.ContentType) Then

            Throw New Exception("The content type could not be null. | FileConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FileFieldInfo.FieldName) Then

            Throw New Exception("The field name could not be null. | FileConfigurationIsValid")

        ElseIf FileFieldInfo.FileData Is Nothing OrElse FileFieldInfo.FileData.Length <= 0 Then

            ' A zero-length file fails here, so an empty upload is never stored.
            Throw New Exception("The file data is invalid. | FileConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FileFieldInfo.FileName) Then

            Throw New Exception("The file name is invalid. | FileConfigurationIsValid")

        ElseIf FileFieldInfo.FileSize <= 0 Then

            Throw New Exception("The file size is invalid. | FileConfigurationIsValid")

        ElseIf FileFieldInfo.RowId <= 0 Then

            Throw New Exception("The row id field is invalid. | FileConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FileFieldInfo.SectionType) Then

            Throw New Exception("The section Type could not be null. | FileConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FileFieldInfo.UserInitials) Then

            Throw New Exception("The User Initials could not be null. | FileConfigurationIsValid")

        End If

        Return True

    End Function

    ''' <summary>
    ''' Function that check if the user can perform the upload operation due
    ''' compliance with individual file transfer.
    ''' </summary>
    ''' <param name="BookId">The unique book id</param>
    ''' <param name="SectionType">section type</param>
    ''' <param name="RowId">the unique row id of the section type field</param>
    ''' <param name="FieldName">the name of the field</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FieldConfigurationIsValid(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String) As Boolean

        ' Same rules as the key part of FileConfigurationIsValid. Only True is ever returned, and
        ' anything else throws.
        If BookId <= 0 Then

            Throw New Exception("The attachment file should be related to a documentation. | FieldConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(SectionType) Then

            Throw New Exception("The section Type could not be null. | FieldConfigurationIsValid")

        ElseIf RowId <= 0 Then

            Throw New Exception("The row id field is invalid. | FieldConfigurationIsValid")

        ElseIf String.IsNullOrEmpty(FieldName) Then

            Throw New Exception("The field name could not be null. | FieldConfigurationIsValid")

        End If

        Return True

    End Function

    ''' <summary>
    ''' Upload a file and save it
    ''' </summary>
    ''' <param name="BookId">The unique book id</param>
    ''' <param name="SectionType">section type</param>
    ''' <param name="RowId">the unique row id of the section type field</param>
    ''' <param name="FieldName">the name of the field</param>
    ''' <param name="UserInitials">the user initials</param>
    ''' <param name="FileFullName">the path of the file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UploadFile(BookId As Integer, SectionType As String, RowId As Integer, FieldName As String, UserInitials As String, FileFullName As String) As Boolean

        Dim bResult As Boolean
        Dim fFileInfo As IO.FileInfo

        Try
            If Me.FieldConfigurationIsValid(BookId, SectionType, RowId, FieldName) Then

                ' An empty path means the field is cleared: the stored attachment is deleted and
                ' the call reports success.
                If String.IsNullOrEmpty(FileFullName) Then
                    Me.odtoFileFieldAttachment.Delete(BookId, SectionType, RowId, FieldName)
                    Return True
                End If

                ' A missing file or a path without an extension falls through, and the method
                ' returns False without an error.
                If IO.File.Exists(FileFullName) AndAlso IO.Path.HasExtension(FileFullName) Then
                    fFileInfo = New IO.FileInfo(FileFullName)

                    If fFileInfo.Exists Then
                        ' Read before the record is built, so the choice between insert and update
                        ' reflects what was stored before this call.
                        Dim sFileNameExsisting As String = GetFileName(BookId, SectionType, RowId, FieldName)

                        Dim FileFieldInfo As CLS_FileFieldAttachInfo
                        Dim yBuffer As Byte() = PROCNASA.BusinessLayer.CLS_FileAccess.GetFileAsByteArray(fFileInfo.FullName)
                        ' ContentType holds the extension with its leading dot, for example
                        ' ".pdf", not a MIME type. FileSize comes from the bytes actually read, so
                        ' it always matches FileData.
                        FileFieldInfo = New CLS_FileFieldAttachInfo With {
                            .BookId = BookId,
                            .ContentType = fFileInfo.Extension,
                            .FieldName = FieldName,
                            .FileData = yBuffer,
                            .FileName = fFileInfo.Name,
                            .FileSize = yBuffer.Length,
                            .RowId = RowId,
                            .SectionType = SectionType,
                            .UploadDate = Now,
                            .UserInitials = UserInitials
                        }

                        ' Missing UserInitials or a zero-byte file throws here and is rewrapped by
                        ' the Catch below.
                        If Me.FileConfigurationIsValid(FileFieldInfo) Then

                            If String.IsNullOrEmpty(sFileNameExsisting) Then
                                Me.odtoFileFieldAttachment.Insert(FileFieldInfo)
                            Else
                                Me.odtoFileFieldAttachment.Update(FileFieldInfo)
                            End If

                        End If

                        bResult = True
                    End If

                End If

            End If

        Catch ex As Exception

            Dim sMessage As String = String.Format("An error have occurred with the insertion of the file attach. Error: {0}", ex.Message)
            Console.WriteLine(sMessage)
            Throw New Exception(sMessage)

        End Try

        Return bResult
    End Function
#End Region

End Class
End Namespace

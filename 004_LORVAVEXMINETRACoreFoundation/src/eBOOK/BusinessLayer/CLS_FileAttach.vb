Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer
''' <summary>
''' Business rules for files attached to a record, found either by section code and section id or by
''' attachment id. Storage goes through the data object created in the constructor.
''' </summary>
Public Class CLS_FileAttach
#Region "Atributes"

    Private odtoFileAttach As DataLayer.CLS_FileAttach

#End Region

#Region "Constructors"

    Public Sub New()
        odtoFileAttach = New DataLayer.CLS_FileAttach()
    End Sub

#End Region

#Region "Properties"

    Public Property ConnectionString As String
        Get
            Return Me.odtoFileAttach.ConnectionString
        End Get
        Set(value As String)
            Me.odtoFileAttach.ConnectionString = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' This method gets the data of attach file depending in section codes and section type
    ''' </summary>
    ''' <param name="ProgramSec">section code</param>
    ''' <param name="SectionId">0 IsSoft. (Its variable will be change in the future)</param>
    ''' <returns>Instance of the attach file info entity</returns>
    ''' <remarks></remarks>
    Public Function GetFileAttach(ProgramSec As String, SectionId As Integer, IncludeFileData As Boolean) As [EntityObjects].CLS_FileAttachInfo

        Return Me.odtoFileAttach.GetFileAttach(ProgramSec, SectionId, IncludeFileData)

    End Function

    ''' <summary>
    ''' This method gets the data of attach file depending in section codes and section type
    ''' </summary>
    ''' <param name="ProgramSec">section code</param>
    ''' <param name="SectionId">0 IsSoft. (Its variable will be change in the future)</param>
    ''' <returns>Instance of the attach file info entity</returns>
    ''' <remarks></remarks>
    Public Function GetFileAttach(ProgramSec As String, SectionId As Integer, IncludeFileData As Boolean, LastRecord As Boolean) As [EntityObjects].CLS_FileAttachInfo

        Return Me.odtoFileAttach.GetFileAttach(ProgramSec, SectionId, IncludeFileData, LastRecord)

    End Function

    ''' <summary>
    ''' This method gets the data of attach file depending in section codes and section type
    ''' </summary>
    ''' <param name="Id">unique file attach Id</param>
    ''' <returns>Instance of the attach file info entity</returns>
    ''' <remarks></remarks>
    Public Function GetFileAttach(Id As Integer, IncludeFileData As Boolean) As [EntityObjects].CLS_FileAttachInfo

        Return Me.odtoFileAttach.GetFileAttach(Id, IncludeFileData)

    End Function

    ''' <summary>
    ''' This method is in charge to get the binari data by id file attach.
    ''' </summary>
    ''' <param name="Id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileData(Id As Integer) As Byte()

        Return Me.odtoFileAttach.GetFileData(Id)

    End Function

    ''' <summary>
    ''' This method is in charge to get the binari data by Programsec and Idsec.
    ''' </summary>
    ''' <param name="ProgramSec"></param>
    ''' <param name="IdSec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFileData(ProgramSec As String, IdSec As Integer) As Byte()

        Return Me.odtoFileAttach.GetFileData(ProgramSec, IdSec, True)

    End Function

    ''' <summary>
    ''' This method insert a new file attach into eBook database.
    ''' </summary>
    ''' <param name="FileAttachInfo">instance of the file atach Class</param>
    ''' <remarks></remarks>
    Public Function Save(FileAttachInfo As [EntityObjects].CLS_FileAttachInfo) As Integer

        Try

            With FileAttachInfo
                ' An Id above zero means the record already exists and is updated. Zero or a
                ' negative value inserts, and whatever Insert returns is passed back as the id.
                If .Id > 0 Then
                    Me.odtoFileAttach.Update(FileAttachInfo)
                    Return .Id
                Else
                    Return Me.odtoFileAttach.Insert(FileAttachInfo)
                End If
            End With

        Catch ex As Exception
            ' The error is logged to the console and the same exception object is thrown again.
            Console.WriteLine([String].Format("An error have occurred with the insertion of the file attach. Error: {0}", ex.Message))
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This method is used to delete a specific file attached by Id
    ''' </summary>
    ''' <param name="Id">Unique file attach Id</param>
    ''' <remarks></remarks>
    Public Sub Delete(Id As Integer)

        Me.odtoFileAttach.Delete(Id)

    End Sub

    ''' <summary>
    ''' This method is in charge to extract and save in disk of the client the selected file attach
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DownloadFileData(FileAttachInfo As [EntityObjects].CLS_FileAttachInfo, Path As String) As String

        Dim sFileName As String = String.Empty
        Dim sFileFullName As String = String.Empty

        Try

            ' Nothing, empty and whitespace-only paths are rejected with an exception.
            If Path IsNot Nothing AndAlso Path.Trim <> String.Empty Then
                Path = PROCNASA.Funciones.mod_path_(Path)
                ' FileAttachInfo must not be Nothing, because its file name is read here without a
                ' check.
                If Not String.IsNullOrEmpty(FileAttachInfo.FileName) Then
                    If Not IO.Directory.Exists(Path) Then
                        IO.Directory.CreateDirectory(Path)
                    End If

                    ' The file name is appended to the normalized path with no separator added
                    ' here.
                    sFileFullName = Path & FileAttachInfo.FileName

                    Dim fFileInfo As New IO.FileInfo(sFileFullName)

                    ' Fills FileData on the caller's object when it arrived without it, so the
                    ' object passed in is changed by this call.
                    If FileAttachInfo.FileData Is Nothing OrElse FileAttachInfo.FileData.Length <= 0 Then
                        FileAttachInfo.FileData = Me.GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)
                    End If

                    ' A file is written only when it is absent locally or its length differs from
                    ' FileSize. An existing file of equal length is kept without comparing
                    ' content.
                    If Not fFileInfo.Exists Then
                        FileAttachInfo.FileData = Me.GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)
                        ' In this branch a non-null but empty array is still written, giving a
                        ' zero-length file. The branch below skips empty data.
                        If FileAttachInfo.FileData IsNot Nothing Then
                            CLS_FileAccess.WriteFile(sFileFullName, FileAttachInfo.FileData)
                        End If
                    Else
                        If fFileInfo.Length <> FileAttachInfo.FileSize Then
                            FileAttachInfo.FileData = Me.GetFileData(FileAttachInfo.ProgramSec, FileAttachInfo.IdSec)
                            If FileAttachInfo.FileData IsNot Nothing AndAlso FileAttachInfo.FileData.Length > 0 Then
                                CLS_FileAccess.WriteFile(sFileFullName, FileAttachInfo.FileData)
                            End If
                        End If
                    End If

                    ' The full path is returned even when nothing was written because the database
                    ' gave no data.
                    Return sFileFullName
                Else
                    Throw New Exception("The file name couldn't be null to download file in local disk. | DownloadFileData")
                End If
            Else
                Throw New Exception("The Path parameter is invalid. | DownloadFileData")
            End If

        Catch ex As Exception
            Console.WriteLine("A validation rule have been throwed. Error: " + ex.Message)
            Throw ex
        End Try

        Return sFileFullName
    End Function

    ''' <summary>
    ''' This method is in charge to get all the file attaches types as a data table to populate the help ui.
    ''' </summary>
    ''' <returns>Data table containing file attach types</returns>
    ''' <remarks></remarks>
    Public Function GetSimpleHelpTable() As DataTable

        Return Me.odtoFileAttach.GetSimpleHelpTable()

    End Function

    ''' <summary>
    ''' This method is used to upload and check the file size before save the file in BDD
    ''' </summary>
    ''' <param name="FileAttachInfo"></param>
    ''' <param name="FileFullName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UploadFileData(FileAttachInfo As [EntityObjects].CLS_FileAttachInfo, FileFullName As String) As Integer

        Try

            Dim fFileInfo As New IO.FileInfo(FileFullName)
            If fFileInfo.Exists Then
                Using stFileStream As New IO.FileStream(fFileInfo.FullName, IO.FileMode.Open, IO.FileAccess.Read)
                ' The whole file is read into memory before its size is checked. CInt limits the
                ' length to Integer.MaxValue, and a larger file throws an overflow error.
                Dim yBuffer As Byte() = New Byte(CInt(stFileStream.Length) - 1) {}

                stFileStream.Read(yBuffer, 0, CInt(stFileStream.Length))

                ' 10485760 bytes is 10 × 1024 × 1024, so the limit is 10 MiB. A file of exactly
                ' that size is accepted.
                If stFileStream.Length > 10485760 Then

                    Throw New Exception("The size of the file Path is greather than the permited for the system.")

                Else ' OK

                    ' FileSize is left as the caller set it, while name, data and content type
                    ' come from the file on disk.
                    FileAttachInfo.FileName = fFileInfo.Name
                    FileAttachInfo.FileData = yBuffer
                    ' The extension includes its leading dot, for example ".pdf", and is not a
                    ' MIME type.
                    FileAttachInfo.ContentType = fFileInfo.Extension

                    stFileStream.Close()

                    ' Save chooses insert or update from FileAttachInfo.Id, so the caller controls
                    ' which one happens.
                    Return Save(FileAttachInfo)

                End If
                End Using
            Else
                ' A path that is not an existing file throws instead of returning zero.
                Throw New Exception("The file Path is invalid. The file not exist.")
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This method is in charge to find files depends of the FileAttachInfo instance properties values
    ''' </summary>
    ''' <param name="FileAttach">Instance of the file attach info</param>
    ''' <param name="IncludeFile">Param thats indicates when the binary file will be included in the result query</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindBy(FileAttach As [EntityObjects].CLS_FileAttachInfo, IncludeFile As Boolean) As List(Of [EntityObjects].CLS_FileAttachInfo)

        Return Me.odtoFileAttach.FindBy(FileAttach, IncludeFile)

    End Function

    ''' <summary>
    ''' This method is in charge to find files depends of the FileAttachInfo instance properties values
    ''' </summary>
    ''' <param name="FileAttach">Instance of the file attach info</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SimpleHelpFindBy(FileAttach As [EntityObjects].CLS_FileAttachInfo) As List(Of [EntityObjects].CLS_FileAttachInfo)

        Return Me.odtoFileAttach.SimpleHelpFindBy(FileAttach)

    End Function

    ''' <summary>
    ''' Crystal
    ''' </summary>
    ''' <param name="idEf_TemCrystal"></param>
    ''' <param name="filedata"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UpdateTempCrystal(idEf_TemCrystal As Integer, filedata As Byte()) As Integer
        Try
            ' Returns the value the data layer reports for the update.
            Dim sum As Integer = Me.odtoFileAttach.UpdatedbEf_TempCrystal(idEf_TemCrystal, filedata)

            Return sum

        Catch ex As Exception
            Console.WriteLine(String.Format("An error have occurred in GetCountryById opretion. Error: {0}", ex.Message))
            Throw ex
        End Try
    End Function

#End Region

End Class
End Namespace

' Holds one uploaded file's bytes, name, size, content type and upload date, together with the
' BookId, SectionType, RowId, UserInitials and FieldName values, as a plain mutable record. Every
' property reads or writes its field directly with no checks, so callers set values in any order.
' The fields are Protected rather than Private, so a derived class can read and change them
' without going through the properties.
Namespace eBook.EntityObjects
''' <summary>
''' Represents a FIleFieldAttachInfo object.
''' </summary>
Public Class CLS_FileFieldAttachInfo

#Region "Atributes"
    Protected m_Id As Integer
    Protected m_FileName As String = String.Empty
    ''' <summary>
    ''' A Double here, unlike the Integer FileSize in CLS_FileAttachInfo, so a size moved between
    ''' the two classes changes type. Nothing ties it to the length of m_FileData.
    ''' </summary>
    Protected m_FileSize As Double
    ''' <summary>
    ''' Starts as Nothing. The FileData getter returns this same array rather than a copy, so
    ''' changes made through the returned array reach this object.
    ''' </summary>
    Protected m_FileData() As Byte
    ''' <summary>
    ''' Has no initializer, so it holds the Date default value until set. AttachDate in
    ''' CLS_FileAttachInfo, by contrast, starts at Today.
    ''' </summary>
    Protected m_UploadDate As Date
    Protected m_ContentType As String = String.Empty
    ''' <summary>
    ''' BookId and RowId start at 0, while SectionType, UserInitials and FieldName start as empty
    ''' strings.
    ''' </summary>
    Protected m_BookId As Integer
    Protected m_SectionType As String = String.Empty
    Protected m_RowId As Integer
    Protected m_UserInitials As String = String.Empty
    Protected m_FieldName As String = String.Empty
#End Region

#Region "Propierties"

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(value As Integer)
            m_Id = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(value As String)
            m_FileName = value
        End Set
    End Property

    Public Property FileSize() As Double
        Get
            Return m_FileSize
        End Get
        Set(value As Double)
            m_FileSize = value
        End Set
    End Property

    Public Property FileData() As Byte()
        Get
            Return m_FileData
        End Get
        Set(value As Byte())
            m_FileData = Value
        End Set
    End Property

    Public Property UploadDate() As Date
        Get
            Return m_UploadDate
        End Get
        Set(value As Date)
            m_UploadDate = Value
        End Set
    End Property

    Public Property ContentType() As String
        Get
            Return m_ContentType
        End Get
        Set(value As String)
            m_ContentType = value
        End Set
    End Property

    Public Property BookId() As Integer
        Get
            Return m_BookId
        End Get
        Set(value As Integer)
            m_BookId = value
        End Set
    End Property

    Public Property SectionType() As String
        Get
            Return m_SectionType
        End Get
        Set(value As String)
            m_SectionType = value
        End Set
    End Property

    Public Property RowId() As Integer
        Get
            Return m_RowId
        End Get
        Set(value As Integer)
            m_RowId = value
        End Set
    End Property

    Public Property UserInitials() As String
        Get
            Return m_UserInitials
        End Get
        Set(value As String)
            m_UserInitials = value
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(value As String)
            m_FieldName = value
        End Set
    End Property

#End Region

End Class
End Namespace

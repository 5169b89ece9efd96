' Holds one attached file as a mutable record: its bytes, name, size, content type, attach date
' and two further values, ProgramSec and IdSec. Each value sits behind a property that reads or
' writes its private field directly. Nothing links the fields to each other, so callers set them
' in any order and keep them consistent themselves.
Namespace eBook.EntityObjects
''' <summary>
''' Represents entity file attached.
''' </summary>
Public Class CLS_FileAttachInfo

#Region "Attributes"
    Private m_Id As Integer
    Private m_FileName As String = String.Empty
    ''' <summary>
    ''' Starts as Nothing until FileData is set.
    ''' </summary>
    Private m_FileData As Byte()
    ''' <summary>
    ''' Set independently of FileData, since nothing here keeps it equal to the array length; a
    ''' 2048-byte array can sit beside a FileSize of 0.
    ''' </summary>
    Private m_FileSize As Integer
    ''' <summary>
    ''' Evaluated at construction, giving midnight of that day.
    ''' </summary>
    Private m_AttachDate As Date = Today
    Private m_ContentType As String = String.Empty
    Private m_ProgramSec As String = String.Empty
    Private m_IdSec As Integer
#End Region

#Region "Properties"

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(value As Integer)
            m_Id = value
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

    ''' <summary>
    ''' Get returns the stored array itself, not a copy, so writing into the returned array changes
    ''' this object's data.
    ''' </summary>
    Public Property FileData() As Byte()
        Get
            Return m_FileData
        End Get
        Set(value As Byte())
            m_FileData = Value
        End Set
    End Property

    Public Property FileSize() As Integer
        Get
            Return m_FileSize
        End Get
        Set(value As Integer)
            m_FileSize = value
        End Set
    End Property

    Public Property AttachDate() As Date
        Get
            Return m_AttachDate
        End Get
        Set(value As Date)
            m_AttachDate = value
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

    Public Property ProgramSec() As String
        Get
            Return m_ProgramSec
        End Get
        Set(value As String)
            m_ProgramSec = Value
        End Set
    End Property

    Public Property IdSec() As Integer
        Get
            Return m_IdSec
        End Get
        Set(value As Integer)
            m_IdSec = Value
        End Set
    End Property
#End Region

End Class
End Namespace

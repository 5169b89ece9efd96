' Holds one book's settings as a plain mutable record. Each public property reads or writes one
' private field with no validation or side effect, except projectId, which keeps its value as a
' string and converts it on every access. Nothing here loads or saves data, so callers fill the
' properties and read them back in any order. Defaults come from field initializers when an
' instance is created. The nested eStatus enum and FieldName constants let other code name the
' status values and three of the property names without writing literals.
Namespace eBook.EntityObjects
''' <summary>
''' Represents a Book Info object.
''' </summary>
Public Class CLS_BookInfo
#Region "Attributes"
    ''' <summary>
    ''' Integer fields without an initializer (Id, TemplateId, Position, TaskList1, TaskList2,
    ''' IdObjetoObligatorio) start at 0, and Boolean fields without one start at False.
    ''' </summary>
    Private m_Id As Integer
    Private m_Name As String = String.Empty
    Private m_Description As String = String.Empty
    Private m_TemplateId As Integer
    ''' <summary>
    ''' Today is evaluated once per instance at construction. CreateDate, CloseDate and
    ''' LastModification therefore all start at midnight of the day the object was built, not at the
    ''' time of any later read.
    ''' </summary>
    Private m_CreateDate As Date = Today
    Private m_CloseDate As Date = Today
    ''' <summary>
    ''' Both folio counters start at 1. The setters do not keep ActualFolio at or above
    ''' InitialFolio, so any such rule is up to the caller.
    ''' </summary>
    Private m_InitialFolio As Integer = 1
    Private m_ActualFolio As Integer = 1
    ''' <summary>
    ''' A new book is Active (value 0) until Status is set.
    ''' </summary>
    Private m_Status As eStatus = eStatus.Active
    Private m_LastUser As String = String.Empty
    Private m_LastModification As Date = Today
    Private m_Report1 As String = String.Empty
    Private m_Position As Integer
    Private m_isMonthlyBook As Boolean = False
    Private m_Report2 As String = String.Empty
    Private m_OptionalProcess As String = String.Empty
    Private mOptionalParameters As String = String.Empty
    Private mMandatoryProcess As String = String.Empty
    Private mMandatoryParameters As String = String.Empty
    Private mIsVirtualBook As Boolean = False
    Private mIsWorkSpace As Boolean = False
    Private mIsInternalBook As Boolean = False
    Private mIsExcelBook As Boolean = False
    Private m_PartialName1 As String = String.Empty
    Private m_PartialName2 As String = String.Empty
    Private m_PartialName3 As String = String.Empty
    Private m_PartialName4 As String = String.Empty
    Private m_PartialName5 As String = String.Empty
    Private m_TaskList1 As Integer
    Private m_TaskList2 As Integer
    Private m_Folder As String = String.Empty
    Private m_HeaderTableName As String = String.Empty
    ''' <summary>
    ''' Unlike the string fields above, DetailTableName, ModuleName, the ProjectId backing string
    ''' and sobrenombre have no initializer. On a fresh instance they read as Nothing, whereas Name
    ''' or Folder read as an empty string.
    ''' </summary>
    Private m_DetailTableName As String
    Private m_IsForModule As Boolean
    Private m_ModuleName As String
    Private m_IdObjetoObligatorio As Integer
    ''' <summary>
    ''' Stored as a string even though the projectId property exposes an Integer.
    ''' </summary>
    Private m_ProjectId As String
    Private m_Sobrenombre As String

#End Region

#Region "Propierties"
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(value As Integer)
            m_Id = value
        End Set
    End Property

    ''' <summary>
    ''' Name and the other string setters store whatever reference they are given, so assigning
    ''' Nothing replaces the empty-string default with Nothing.
    ''' </summary>
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            m_Name = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            m_Description = value
        End Set
    End Property

    Public Property TemplateId() As Integer
        Get
            Return m_TemplateId
        End Get
        Set(value As Integer)
            m_TemplateId = value
        End Set
    End Property

    Public Property CreateDate() As Date
        Get
            Return m_CreateDate
        End Get
        Set(value As Date)
            m_CreateDate = value
        End Set
    End Property

    Public Property CloseDate() As Date
        Get
            Return m_CloseDate
        End Get
        Set(value As Date)
            m_CloseDate = value
        End Set
    End Property

    Public Property InitialFolio() As Integer
        Get
            Return m_InitialFolio
        End Get
        Set(value As Integer)
            m_InitialFolio = value
        End Set
    End Property

    Public Property ActualFolio() As Integer
        Get
            Return m_ActualFolio
        End Get
        Set(value As Integer)
            m_ActualFolio = value
        End Set
    End Property

    Public Property Status() As eStatus
        Get
            Return m_Status
        End Get
        Set(value As eStatus)
            m_Status = value
        End Set
    End Property

    Public Property LastUser() As String
        Get
            Return m_LastUser
        End Get
        Set(value As String)
            m_LastUser = value
        End Set
    End Property

    ''' <summary>
    ''' No setter in this class updates LastModification or LastUser, so callers set them whenever
    ''' they change the book.
    ''' </summary>
    Public Property LastModification() As Date
        Get
            Return m_LastModification
        End Get
        Set(value As Date)
            m_LastModification = value
        End Set
    End Property

    Public Property Report1() As String
        Get
            Return m_Report1
        End Get
        Set(value As String)
            m_Report1 = value
        End Set
    End Property

    Public Property Position() As Integer
        Get
            Return m_Position
        End Get
        Set(value As Integer)
            m_Position = value
        End Set
    End Property

    Public Property isMonthlyBook() As Boolean
        Get
            Return m_isMonthlyBook
        End Get
        Set(value As Boolean)
            m_isMonthlyBook = value
        End Set
    End Property

    Public Property Report2() As String
        Get
            Return m_Report2
        End Get
        Set(value As String)
            m_Report2 = value
        End Set
    End Property

    Public Property OptionalProcess() As String
        Get
            Return m_OptionalProcess
        End Get
        Set(value As String)
            m_OptionalProcess = value
        End Set
    End Property

    Public Property OptionalParameters() As String
        Get
            Return mOptionalParameters
        End Get
        Set(value As String)
            mOptionalParameters = value
        End Set
    End Property

    Public Property MandatoryProcess() As String
        Get
            Return mMandatoryProcess
        End Get
        Set(value As String)
            mMandatoryProcess = value
        End Set
    End Property

    Public Property MandatoryParameters() As String
        Get
            Return mMandatoryParameters
        End Get
        Set(value As String)
            mMandatoryParameters = value
        End Set
    End Property

    ''' <summary>
    ''' Indicate if the library is virtual.
    ''' </summary>
    Public Property IsVirtualBook() As Boolean
        Get
            Return mIsVirtualBook
        End Get
        Set(value As Boolean)
            mIsVirtualBook = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the library is a workspace.
    ''' </summary>
    Public Property IsWorkSpace() As Boolean
        Get
            Return mIsWorkSpace
        End Get
        Set(value As Boolean)
            mIsWorkSpace = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the library is for internal company use.
    ''' </summary>
    Public Property IsInternalBook() As Boolean
        Get
            Return mIsInternalBook
        End Get
        Set(value As Boolean)
            mIsInternalBook = value
        End Set
    End Property

    ''' <summary>
    ''' Indicates if the library is an excel library.
    ''' </summary>
    Public Property IsExcelBook() As Boolean
        Get
            Return mIsExcelBook
        End Get
        Set(value As Boolean)
            mIsExcelBook = value
        End Set
    End Property

    Public Property PartialName1() As String
        Get
            Return m_PartialName1
        End Get
        Set(value As String)
            m_PartialName1 = value
        End Set
    End Property

    Public Property PartialName2() As String
        Get
            Return m_PartialName2
        End Get
        Set(value As String)
            m_PartialName2 = value
        End Set
    End Property

    Public Property PartialName3() As String
        Get
            Return m_PartialName3
        End Get
        Set(value As String)
            m_PartialName3 = value
        End Set
    End Property

    Public Property PartialName4() As String
        Get
            Return m_PartialName4
        End Get
        Set(value As String)
            m_PartialName4 = value
        End Set
    End Property

    Public Property PartialName5() As String
        Get
            Return m_PartialName5
        End Get
        Set(value As String)
            m_PartialName5 = value
        End Set
    End Property

    Public Property TaskList1() As Integer
        Get
            Return m_TaskList1
        End Get
        Set(value As Integer)
            m_TaskList1 = value
        End Set
    End Property

    Public Property TaskList2() As Integer
        Get
            Return m_TaskList2
        End Get
        Set(value As Integer)
            m_TaskList2 = value
        End Set
    End Property

    Public Property Folder() As String
        Get
            Return m_Folder
        End Get
        Set(value As String)
            m_Folder = value
        End Set
    End Property

    Public Property HeaderTableName() As String
        Get
            Return m_HeaderTableName
        End Get
        Set(value As String)
            m_HeaderTableName = value
        End Set
    End Property

    Public Property DetailTableName() As String
        Get
            Return m_DetailTableName
        End Get
        Set(value As String)
            m_DetailTableName = value
        End Set
    End Property

    Public Property IsForModule() As Boolean
        Get
            Return m_IsForModule
        End Get
        Set(value As Boolean)
            m_IsForModule = value
        End Set
    End Property

    Public Property ModuleName() As String
        Get
            Return m_ModuleName
        End Get
        Set(value As String)
            m_ModuleName = value
        End Set
    End Property

    Public Property IdObjetoObligatorio() As Integer
        Get
            Return m_IdObjetoObligatorio
        End Get
        Set(value As Integer)
            m_IdObjetoObligatorio = value
        End Set
    End Property

    ''' <summary>
    ''' Converts on every access: the setter stores CStr(value) and the getter parses it back with
    ''' CInt. Setting 42 stores "42" and reads return 42; setting -7 stores "-7" and reads return
    ''' -7.
    ''' </summary>
    Public Property projectId() As Integer
        Get
            Return CInt(m_ProjectId)
        End Get
        Set(value As Integer)
            m_ProjectId = CStr(value)
        End Set
    End Property

    Public Property sobrenombre() As String
        Get
            Return m_Sobrenombre
        End Get
        Set(value As String)
            m_Sobrenombre = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Active and Inactive are 0 and 1, and m_Status starts at Active.
    ''' </summary>
    Public Enum eStatus
        Active = 0
        Inactive = 1
        ' The Spanish name some callers use for Active.
        Activo = Active
    End Enum

    ''' <summary>
    ''' Each constant's text is exactly the name of the property it matches. Renaming IsForModule,
    ''' ModuleName or IdObjetoObligatorio leaves its constant out of step unless both change
    ''' together.
    ''' </summary>
    Public Class FieldName
        Public Const IsForModule As String = "IsForModule"
        Public Const ModuleName As String = "ModuleName"
        Public Const IdObjetoObligatorio As String = "IdObjetoObligatorio"
    End Class

End Class
End Namespace

' Holds one project's settings: the server, database, user and password for the Password,
' Welravia, Ebook and Minetra stores, plus license, library and version details. The nested
' FieldName class gives string keys for some of these properties. The constructor fills nearly
' every string with String.Empty and sets the creation date to a fixed value, so in an unpopulated
' instance Exe_Version is the only string left as Nothing.
Namespace CHK_NET.EntityObjects
Public Class CLS_ProjectInfo
    ''' <summary>
    ''' Keys and properties do not match one to one. The Config keys have no property of the same
    ''' name, while the Welravia properties, ClientId, ImageName, Comment and the Library properties
    ''' have no key, and the ExeVersion key pairs with the property Exe_Version.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "CVE_ENC"
        Public Const CreationDate As String = "FHA_ALTA"

        Public Const ProjectId As String = "PROJECTID"
        Public Const ProjectKey As String = "PROJECTKEY"
        Public Const ProjectCode As String = "PROJECTCODE"
        Public Const ProjectName As String = "PROJECTNAME"
        Public Const EbookDatabase As String = "EBOOKDATABASE"
        Public Const EbookPassword As String = "EBOOKPASSWORD"
        Public Const EbookServer As String = "EBOOKSERVER"
        Public Const EbookUser As String = "EBOOKUSER"
        Public Const ConfigDatabase As String = "CONFIGDATABASE"
        Public Const ConfigPassword As String = "CONFIGPASSWORD"
        Public Const ConfigServer As String = "CONFIGSERVER"
        Public Const ConfigUser As String = "CONFIGUSER"
        Public Const PasswordDatabase As String = "PASSWORDDATABASE"
        Public Const PasswordPassword As String = "PASSWORDPASSWORD"
        Public Const PasswordServer As String = "PASSWORDSERVER"
        Public Const PasswordUser As String = "PASSWORDUSER"
        Public Const MinetraDatabase As String = "MINETRADATABASE"
        Public Const MinetraPassword As String = "MINETRAPASSWORD"
        Public Const MinetraServer As String = "MINETRASERVER"
        Public Const MinetraUser As String = "MINETRAUSER"
        Public Const LicenseObjectId As String = "LICENSEOBJECTID"
        Public Const LicenseSerial As String = "LICENSESERIAL"
        Public Const Consecutivo As String = "CONSECUTIVO"
        Public Const ExeVersion As String = "EXE_VERSION"
    End Class

    '///////////////////////////////////////////////////////////////////////////
#Region " Constructors "
    ''' <summary>
    ''' Assigns the hidden backing fields that Visual Basic creates for each auto-property (the
    ''' property name with a leading underscore), which has the same effect as setting the
    ''' properties themselves.
    ''' </summary>
    Public Sub New()

        _PasswordServer = String.Empty
        _WelraviaServer = String.Empty
        _EbookServer = String.Empty
        _PasswordDatabase = String.Empty
        _WelraviaDatabase = String.Empty
        _EbookDatabase = String.Empty
        _PasswordUser = String.Empty
        _WelraviaUser = String.Empty
        _EbookUser = String.Empty
        _PasswordPassword = String.Empty
        _WelraviaPassword = String.Empty
        _EbookPassword = String.Empty
        _ConfigurationName = String.Empty
        ' CreationDate starts at this fixed date rather than DateTime.MinValue, so an unset
        ' CreationDate reads as this date.
        _CreationDate = New DateTime(1900, 1, 1)
        _ImageName = String.Empty
        _Comment = String.Empty
        _ProjectKey = String.Empty
        _LibraryName = String.Empty
        _LicenseObjectId = String.Empty
        _LicenseSerial = String.Empty
        _ProjectName = String.Empty
        _ProjectCode = String.Empty
        _MinetraServer = String.Empty
        _MinetraUser = String.Empty
        _MinetraPassword = String.Empty
        _MinetraDatabase = String.Empty
    End Sub
#End Region

    ''' <summary>
    ''' The constructor leaves Id, ClientId, IdSerial, LibraryCategory, LibraryPrice and Consecutivo
    ''' at 0, and it leaves Exe_Version at Nothing.
    ''' </summary>
    Public Property Id As Integer
    Public Property ClientId As Integer
    Public Property PasswordServer As String
    Public Property WelraviaServer As String
    Public Property EbookServer As String
    Public Property PasswordDatabase As String
    Public Property WelraviaDatabase As String
    Public Property EbookDatabase As String
    Public Property PasswordUser As String
    Public Property WelraviaUser As String
    Public Property EbookUser As String
    ''' <summary>
    ''' PasswordPassword, WelraviaPassword, EbookPassword and MinetraPassword hold each store's
    ''' password as plain String values.
    ''' </summary>
    Public Property PasswordPassword As String
    Public Property WelraviaPassword As String
    Public Property EbookPassword As String
    Public Property ConfigurationName As String
    Public Property CreationDate As DateTime
    Public Property ImageName As String
    Public Property IdSerial As Integer
    Public Property Comment As String
    Public Property ProjectKey As String
    Public Property LibraryCategory As Integer
    Public Property LibraryPrice As Decimal
    Public Property LibraryName As String
    Public Property Exe_Version As String
    Public Property LicenseObjectId As String
    Public Property LicenseSerial As String
    Public Property ProjectName As String
    Public Property ProjectCode As String
    Public Property MinetraServer As String
    Public Property MinetraUser As String
    Public Property MinetraPassword As String
    Public Property MinetraDatabase As String
    Public Property Consecutivo As Integer
End Class
End Namespace

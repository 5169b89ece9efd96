' Holds one local license record as plain auto-properties. The nested FieldName class gives a
' string key named after each property, so code that reads or writes the record pairs each
' property with the constant of the same name.
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace CHK_NET.EntityObjects
Public Class CLS_LocalLicenseInfo
#Region "Fields"

    ''' <summary>
    ''' The keys are generic FIELDnn strings, so only the constant names tie them to properties;
    ''' Enabled takes FIELD16, and no constant here takes FIELD15.
    ''' </summary>
    Public Class FieldName
        Public Const LicenseId As String = "FIELD01"
        Public Const ClientId As String = "FIELD02"

        Public Const ClientType As String = "FIELD03"
        Public Const ProjectId As String = "FIELD04"
        Public Const ProjectName As String = "FIELD05"
        Public Const ExpirationDate As String = "FIELD06"

        Public Const MaxProjects As String = "FIELD07"

        Public Const MaxUsers As String = "FIELD08"

        Public Const LicenseStatus As String = "FIELD09"
        Public Const LastVerification As String = "FIELD10"
        Public Const LicenseType As String = "FIELD11"

        Public Const LicenseCode As String = "FIELD12"

        Public Const IsLibrary As String = "FIELD13"

        Public Const ProductVersion As String = "FIELD14"

        Public Const Enabled As String = "FIELD16"

    End Class

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' There is no constructor, so a new instance starts with 0 in the numbers, Nothing in the
    ''' strings, False in the flags, DateTime.MinValue in the dates and the zero value in each enum.
    ''' </summary>
    Public Property LicenseId As Integer
    Public Property ClientId As Integer
    Public Property ClientType As CLS_ClientInfo.eClientType

    Public Property ProjectId As Integer
    Public Property ProjectName As String

    Public Property ExpirationDate As DateTime

    Public Property MaxProjects As Integer
    Public Property MaxUsers As Integer
    Public Property LicenseStatus As CLS_LicenseInfo.eStatus
    Public Property LastVerification As DateTime

    Public Property LicenseType As CLS_LicenseInfo.eType
    Public Property LicenseCode As String

    Public Property IsLibrary As Boolean

    Public Property ProductVersion As String

    Public Property Enabled As Boolean

#End Region

End Class
End Namespace

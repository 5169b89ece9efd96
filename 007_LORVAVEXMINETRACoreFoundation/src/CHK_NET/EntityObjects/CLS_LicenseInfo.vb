' Carries one license record as plain settable properties with no logic. It reuses
' CLS_ClientInfo.eClientType, so a license and a client draw their type from one shared set of
' values.
Namespace CHK_NET.EntityObjects
Public Class CLS_LicenseInfo

    ''' <summary>
    ''' Active and Demo are each the zero member, so a new instance reports an active demo license
    ''' until Status and LicenseType are set.
    ''' </summary>
    Public Enum eStatus
        Active
        Expired
    End Enum

    Public Enum eType
        Demo
        Definitive
    End Enum

    Public Property Id As Int32
    Public Property SerialKey As String = String.Empty
    Public Property ClientId As Int32
    ''' <summary>
    ''' All three dates start at DateTime.MinValue, and nothing in this class checks their order.
    ''' </summary>
    Public Property CreationDate As DateTime
    Public Property ExpirationDate As DateTime
    Public Property MaximumProjects As Int32
    Public Property MaximumUsers As Int32
    Public Property Status As eStatus
    Public Property VerificationDate As DateTime
    Public Property LicenseType As eType
    Public Property LicenseKey As String = String.Empty
    Public Property Initial As Boolean
    Public Property SecurityCode As String = String.Empty
    Public Property Email As String = String.Empty
    Public Property SecretQuestion As String = String.Empty
    Public Property SecretAnswer As String = String.Empty
    Public Property IsLibrary As Boolean
    Public Property LibraryName As String = String.Empty
    Public Property Comment As String = String.Empty
    Public Property IsMaster As Boolean
    Public Property ClientType As CLS_ClientInfo.eClientType

End Class
End Namespace

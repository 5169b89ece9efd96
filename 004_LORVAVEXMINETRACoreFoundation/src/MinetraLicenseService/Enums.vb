Option Strict Off
Option Explicit On

Namespace MinetraLicenseService
    
    ''' <summary>
    ''' The licence service's enums, with the members of CHK_NET.EntityObjects' CLS_LicenseInfo and
    ''' CLS_ClientInfo. XmlSerializer writes them by member name.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eStatus
        Active
        Expired
    End Enum
    
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eType
        Demo
        Definitive
    End Enum
    
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum eClientType
        Normal
        Reseller
    End Enum
    
End Namespace

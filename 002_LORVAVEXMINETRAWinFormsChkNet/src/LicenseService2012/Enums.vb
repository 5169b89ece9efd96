Option Explicit On


Namespace LicenseService2012
    
    ''' <summary>
    ''' The licence service's enums, with the members of CoreFoundation's CHK_NET CLS_LicenseInfo and
    ''' CLS_ClientInfo. XmlSerializer writes them by member name.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Enum eStatus
        Active
        Expired
    End Enum
    
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Enum eType
        Demo
        Definitive
    End Enum
    
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Enum eClientType
        Normal
        Reseller
    End Enum
    
End Namespace

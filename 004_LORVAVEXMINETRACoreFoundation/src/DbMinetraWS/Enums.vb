Option Strict Off
Option Explicit On

Namespace DbMinetraWS
    
    ''' <summary>
    ''' The DbMinetra service's enums, with the members of the matching CoreFoundation entities
    ''' (CHK_NET CLS_LicenseInfo, DORVOVIK CLS_RelGroupUserInfo). XmlSerializer writes them by member
    ''' name.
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
    Public Enum Estados
        Active
        Inactive
    End Enum
    
End Namespace

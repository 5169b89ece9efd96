' Links a company, by id and code, to one hotel id.
Namespace CRM.EntityObjects
Public Class CLS_HotelCompanyRelationInfo
    Public Property Id As Long
    Public Property CompanyId As Long
    Public Property HotelId As Integer
    Public Property CompanyCode As String
End Class
End Namespace

' Stand-in, not the real services: the licence servers (004's MinetraLicenseService and DbMinetraWS,
' 002's LicenseService and LicenseService2012). They always refuse: every operation gets an empty
' answer, which the proxies read as no licence, project, key or data (Nothing), False, or 0.
Public Class LicenceStandIn
    Inherits SoapService

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        Return New XElement(request.Name.Namespace + (operation & "Response"))
    End Function
End Class

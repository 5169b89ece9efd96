' Stand-in, not the real service: 002's Guardata backup service (WCF contract GuardataService.IService,
' namespace http://tempuri.org/), with the one operation its callers use. GetGuardataConnectionInfo
' answers the connection held in connection.xml in its folder (<Connection Server="..." Login="..."
' Password="..."/>, values as the service keeps them, encrypted), or nothing when there is none.
Public Class GuardataStandIn
    Inherits SoapService

    Private Shared ReadOnly Entities As XNamespace = "http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjects"
    Private ReadOnly file As String

    Public Sub New(ByVal folder As String)
        Directory.CreateDirectory(folder)
        file = Path.Combine(folder, "connection.xml")
    End Sub

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        If operation <> "GetGuardataConnectionInfo" Then Throw Unknown(operation)
        If Not IO.File.Exists(file) Then Return New XElement(request.Name.Namespace + "GetGuardataConnectionInfoResponse")
        Dim connection As XElement = XElement.Load(file)
        Return Reply(request, {New XAttribute(XNamespace.Xmlns + "b", Entities.NamespaceName),
                               New XElement(Entities + "Login", CStr(connection.Attribute("Login"))),
                               New XElement(Entities + "Password", CStr(connection.Attribute("Password"))),
                               New XElement(Entities + "Server", CStr(connection.Attribute("Server")))})
    End Function
End Class

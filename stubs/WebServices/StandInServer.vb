' Stand-in, not the real services: one HttpListener on 127.0.0.1 that serves each web service the
' suite calls at its own path, answering SOAP requests from the request and from the files in its
' data folder. ASMX and BasicHttpBinding clients speak SOAP 1.1; WSHttpBinding clients (without
' security) speak SOAP 1.2 with WS-Addressing, and get their reply in the same form. Tests start it
' in-process (Start/Stop); Program runs it as a program.
Public Class StandInServer
    Private Const Soap11 As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Const Soap12 As String = "http://www.w3.org/2003/05/soap-envelope"
    Private Shared ReadOnly Addressing As XNamespace = "http://www.w3.org/2005/08/addressing"

    Private ReadOnly listener As New HttpListener()
    Private ReadOnly services As New Dictionary(Of String, SoapService)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly products As ProductStandIn
    Private worker As Threading.Thread
    Private stopping As Boolean

    Public ReadOnly Property Port As Integer
    Public ReadOnly Property DataFolder As String

    Public Sub New(ByVal port As Integer, ByVal dataFolder As String)
        Me.Port = port
        Me.DataFolder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(Me.DataFolder)
        Dim refusal As New LicenceStandIn()
        products = New ProductStandIn(Path.Combine(Me.DataFolder, "products"))
        services.Add("/ws/EscribeXML.asmx", New XmlWriterStandIn(Path.Combine(Me.DataFolder, "reports")))
        services.Add("/MinetraLicenseService.asmx", refusal)
        services.Add("/DbMinetraWS.asmx", refusal)
        services.Add("/LicenseService.asmx", refusal)
        services.Add("/ProductsService.asmx", products)
        services.Add("/rest/WsLorvavexServiceSOAP", products)
        services.Add("/MinetraToolService.asmx", New ToolStandIn(Path.Combine(Me.DataFolder, "mail")))
        services.Add("/StatisticalService.svc", New StatisticsStandIn(Path.Combine(Me.DataFolder, "statistics")))
        services.Add("/GuardataService.svc", New GuardataStandIn(Path.Combine(Me.DataFolder, "guardata")))
    End Sub

    Public ReadOnly Property Paths As IEnumerable(Of String)
        Get
            Return services.Keys
        End Get
    End Property

    ''' <summary>
    ''' Marks a product of the store as paid. Only an in-process caller (a test) can do this; over
    ''' HTTP every product answers unpaid.
    ''' </summary>
    Public Sub SetPaid(ByVal product As String)
        products.SetPaid(product)
    End Sub

    Public Sub Start()
        ' Both names, because the listener matches a request's Host against its prefixes.
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
        listener.Prefixes.Add(String.Format("http://localhost:{0}/", Port))
        listener.Start()
        worker = New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Public Sub [Stop]()
        stopping = True
        listener.Close()
        worker.Join()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch When stopping
                Return
            End Try
            Try
                Answer(context)
            Catch ex As HttpListenerException
                ' The caller went away; the next request is served as usual.
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim service As SoapService = Nothing
        If Not services.TryGetValue(context.Request.Url.AbsolutePath, service) Then
            context.Response.StatusCode = 404
            context.Response.Close()
            Return
        End If
        Dim soap As XNamespace = Soap11
        Dim header As New XElement(soap + "Header")
        Dim body As XElement
        Try
            Dim envelope As XElement = XDocument.Load(context.Request.InputStream).Root
            soap = envelope.Name.Namespace
            header.Name = soap + "Header"
            Dim request As XElement = envelope.Element(soap + "Body").Elements().First()
            Dim requestHeader As XElement = envelope.Element(soap + "Header")
            Dim messageId As XElement = If(requestHeader Is Nothing, Nothing, requestHeader.Element(Addressing + "MessageID"))
            If messageId IsNot Nothing Then
                header.Add(New XElement(Addressing + "Action", New XAttribute(soap + "mustUnderstand", "1"), requestHeader.Element(Addressing + "Action").Value & "Response"),
                           New XElement(Addressing + "RelatesTo", messageId.Value))
            End If
            body = service.Answer(request.Name.LocalName, request)
            context.Response.StatusCode = 200
        Catch ex As Exception
            If soap = Soap12 Then
                body = New XElement(soap + "Fault",
                                    New XElement(soap + "Code", New XElement(soap + "Value", "s:Receiver")),
                                    New XElement(soap + "Reason", New XElement(soap + "Text", New XAttribute(XNamespace.Xml + "lang", "en"), ex.Message)))
            Else
                body = New XElement(soap + "Fault",
                                    New XElement("faultcode", "s:Server"),
                                    New XElement("faultstring", ex.Message),
                                    New XElement("detail"))
            End If
            context.Response.StatusCode = 500
        End Try
        Dim reply As New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "s", soap.NamespaceName), New XAttribute(XNamespace.Xmlns + "a", Addressing.NamespaceName))
        If header.HasElements Then reply.Add(header)
        reply.Add(New XElement(soap + "Body", body))
        Dim bytes As Byte() = New Text.UTF8Encoding(False).GetBytes(reply.ToString(SaveOptions.DisableFormatting))
        context.Response.ContentType = If(soap = Soap12, "application/soap+xml; charset=utf-8", "text/xml; charset=utf-8")
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub
End Class

Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

Public Class WebServiceTests
    ''' <summary>
    ''' Answers one POST on a free local port with the given status and body, and hands back the
    ''' request's SOAPAction header and body. The caller stops the listener once the reply is read.
    ''' </summary>
    Private Shared Function ServeOnce(ByVal Status As Integer, ByVal Reply As String, ByRef Url As String, ByRef Listener As HttpListener) As Task(Of String())
        ' Port 0 lets the system pick a free port, and the probe is stopped at once so
        ' HttpListener can bind that same port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' HttpListener prefixes must end in a slash.
        Url = String.Format("http://127.0.0.1:{0}/ws/", port)
        Dim server As New HttpListener
        Listener = server
        server.Prefixes.Add(Url)
        server.Start()
        ' GetContext blocks until a request arrives, so the server runs on a pool thread while the
        ' test thread makes the call.
        Return Task.Run(Function()
                            Dim context = server.GetContext()
                            Dim body As String
                            Using reader As New IO.StreamReader(context.Request.InputStream)
                                body = reader.ReadToEnd()
                            End Using
                            Dim bytes = Encoding.UTF8.GetBytes(Reply)
                            context.Response.StatusCode = Status
                            context.Response.ContentType = "text/xml; charset=utf-8"
                            ' The length is set before writing, so the reply goes out with a
                            ' Content-Length header instead of chunked.
                            context.Response.ContentLength64 = bytes.Length
                            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                            context.Response.Close()
                            ' Element 0 is the SOAPAction header and element 1 the posted body;
                            ' callers read them only after the task has ended.
                            Return New String() {context.Request.Headers("SOAPAction"), body}
                        End Function)
    End Function

    <Fact>
    Public Sub InvokePostsTheEnvelopeAndReturnsTheBodyContent()
        Dim url As String = Nothing
        Dim listener As HttpListener = Nothing
        Dim served = ServeOnce(200, "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><ObtieneProductosResponse><Producto>eBook</Producto></ObtieneProductosResponse></s:Body></s:Envelope>", url, listener)

        Dim request As New CLS_WebService.SOAP.WsRequestInfo With {
            .SoapAction = "http://example.test/ObtieneProductos", .MethodName = "pr:ObtieneProductos",
            .Params = New Dictionary(Of String, String) From {{"LicenceKey", "L-1"}},
            .HeaderName = "secheader", .HeaderParams = New Dictionary(Of String, String) From {{"username", "u1"}}}
        Dim response = New CLS_WebService.SOAP(url).Invoke(request)
        ' Result waits for the server thread, so the header and body are complete before the
        ' listener is stopped.
        Dim sent = served.Result
        listener.Stop()

        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Null(response.ResponseExceptionInfo)
        ' Only the content of s:Body is expected back, without the envelope around it.
        Assert.Equal("<ObtieneProductosResponse><Producto>eBook</Producto></ObtieneProductosResponse>", response.ResponseString)

        ' The SOAPAction header is expected to arrive inside double quotes.
        Assert.Equal("""http://example.test/ObtieneProductos""", sent(0))
        Dim envelope = XDocument.Parse(sent(1))
        Dim ns As XNamespace = "http://example.test/"
        Assert.Equal("L-1", envelope.Descendants(ns + "ObtieneProductos").Elements(ns + "LicenceKey").Single().Value)
        Assert.Equal("u1", envelope.Descendants(ns + "secheader").Elements(ns + "username").Single().Value)
    End Sub

    <Fact>
    Public Sub ASoapFaultComesBackAsExceptionInfo()
        Dim url As String = Nothing
        Dim listener As HttpListener = Nothing
        Dim served = ServeOnce(500, "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><s:Fault><faultcode>s:Client</faultcode><faultstring>Token no válido</faultstring></s:Fault></s:Body></s:Envelope>", url, listener)

        Dim response = New CLS_WebService.SOAP(url).Invoke(New CLS_WebService.SOAP.WsRequestInfo With {.SoapAction = "UserHasPrivileges", .MethodName = "UserHasPrivileges"})
        ' Wait lets the server finish its reply before Stop; the request it received is not
        ' checked here.
        served.Wait()
        listener.Stop()

        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        ' A 500 reply holding a Fault is expected to fill ResponseExceptionInfo from faultcode and
        ' faultstring and to leave ResponseString empty, rather than throw.
        Assert.Equal("s:Client", response.ResponseExceptionInfo.Status)
        Assert.Equal("Token no válido", response.ResponseExceptionInfo.Message)
        Assert.Equal(String.Empty, response.ResponseString)
    End Sub
End Class

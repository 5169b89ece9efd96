' Stand-in, not the real services: one HttpListener on 127.0.0.1 that serves each web service the
' suite calls at its own path, answering SOAP 1.1 requests from the request and from the files in
' its data folder. Tests start it in-process (Start/Stop); Program runs it as a program.
Public Class StandInServer
    Private Const SoapEnvelope As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private ReadOnly listener As New HttpListener()
    Private ReadOnly services As New Dictionary(Of String, SoapService)(StringComparer.OrdinalIgnoreCase)
    Private worker As Threading.Thread
    Private stopping As Boolean

    Public ReadOnly Property Port As Integer
    Public ReadOnly Property DataFolder As String

    Public Sub New(ByVal port As Integer, ByVal dataFolder As String)
        Me.Port = port
        Me.DataFolder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(Me.DataFolder)
        services.Add("/ws/EscribeXML.asmx", New XmlWriterStandIn(Path.Combine(Me.DataFolder, "reports")))
    End Sub

    Public ReadOnly Property Paths As IEnumerable(Of String)
        Get
            Return services.Keys
        End Get
    End Property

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
        Dim soap As XNamespace = SoapEnvelope
        Dim body As XElement
        Try
            Dim request As XElement = XDocument.Load(context.Request.InputStream).Root.Element(soap + "Body").Elements().First()
            body = service.Answer(request.Name.LocalName, request)
            context.Response.StatusCode = 200
        Catch ex As Exception
            body = New XElement(soap + "Fault",
                                New XElement("faultcode", "soap:Server"),
                                New XElement("faultstring", ex.Message),
                                New XElement("detail"))
            context.Response.StatusCode = 500
        End Try
        Dim envelope As New XElement(soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SoapEnvelope), New XElement(soap + "Body", body))
        Dim bytes As Byte() = New Text.UTF8Encoding(False).GetBytes(envelope.ToString(SaveOptions.DisableFormatting))
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub
End Class

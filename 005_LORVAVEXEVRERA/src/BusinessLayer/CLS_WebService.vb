Imports System.Configuration
Imports System.Net
Imports System.Text
Imports System.Xml

Namespace BusinessLayer
Public Class CLS_WebService

    ''' <summary>
    ''' Calls a SOAP 1.1 operation by posting an envelope built from a WsRequestInfo. The
    ''' constructor takes the service URL or an appSettings key that holds it.
    ''' </summary>
    Public Class SOAP

        ''' <summary>
        ''' The SOAP 1.1 envelope namespace, used both to build requests and to find Body and Fault
        ''' in replies.
        ''' </summary>
        Private Const EnvelopeNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

        Public Property Url As String

        ''' <summary>
        ''' Any absolute URI is kept as given; anything else is read as an appSettings key. A
        ''' missing key or Nothing leaves Url empty, which Invoke reports as NoUrl.
        ''' </summary>
        Public Sub New(ByVal UrlOrSetting As String)
            Dim absolute As Uri = Nothing
            If Uri.TryCreate(UrlOrSetting, UriKind.Absolute, absolute) Then
                Url = UrlOrSetting
            Else
                Url = If(ConfigurationManager.AppSettings(If(UrlOrSetting, String.Empty)), String.Empty)
            End If
        End Sub

        Public Class WsRequestInfo
            Public Property SoapAction As String
            ''' <summary>
            ''' The operation's element; a prefix ("pr:Operation") is bound to Namespace.
            ''' </summary>
            Public Property MethodName As String
            ''' <summary>
            ''' Namespace of the operation; when empty it is taken from SoapAction up to its last
            ''' "/" (http://host/Operation gives http://host/).
            ''' </summary>
            Public Property [Namespace] As String
            ''' <summary>
            ''' Each key becomes the local name of a child element of the operation, in the
            ''' dictionary's enumeration order.
            ''' </summary>
            Public Property Params As Dictionary(Of String, String)
            Public Property HeaderName As String
            Public Property HeaderParams As Dictionary(Of String, String)
        End Class

        Public Class WsExceptionInfo
            Public Property Status As String
            Public Property Message As String
        End Class

        Public Class WsResponseInfo
            ''' <summary>
            ''' Stays 0 when no HTTP reply arrived, such as on a timeout or a name that does not
            ''' resolve.
            ''' </summary>
            Public Property StatusCode As HttpStatusCode
            ''' <summary>
            ''' The first element inside the response's Body, or the whole reply when it is not a
            ''' SOAP envelope.
            ''' </summary>
            Public Property ResponseString As String = String.Empty
            ''' <summary>
            ''' Set for a SOAP fault or a failed request; Nothing on success.
            ''' </summary>
            Public Property ResponseExceptionInfo As WsExceptionInfo
        End Class

        Private Shared Function OperationNamespace(ByVal Request As WsRequestInfo) As String
            If Not String.IsNullOrWhiteSpace(Request.Namespace) Then Return Request.Namespace
            Dim action As String = If(Request.SoapAction, String.Empty)
            Dim slash As Integer = action.LastIndexOf("/"c)
            If slash > 0 AndAlso action.Contains("://") Then Return action.Substring(0, slash + 1)
            Return "http://tempuri.org/"
        End Function

        ''' <summary>
        ''' The request envelope: header entries inside HeaderName (when given), parameters inside
        ''' the operation element, all in the operation's namespace.
        ''' </summary>
        Private Function BuildEnvelope(ByVal Request As WsRequestInfo) As String
            ' Elements are created with their namespaces, and XmlDocument writes the xmlns
            ' declarations itself when OuterXml is built.
            Dim ns As String = OperationNamespace(Request)
            Dim doc As New XmlDocument
            Dim envelope = doc.CreateElement("soap", "Envelope", EnvelopeNamespace)
            doc.AppendChild(envelope)
            If Not String.IsNullOrWhiteSpace(Request.HeaderName) Then
                Dim header = doc.CreateElement("soap", "Header", EnvelopeNamespace)
                envelope.AppendChild(header)
                header.AppendChild(NewElement(doc, Request.HeaderName, ns, Request.HeaderParams))
            End If
            Dim body = doc.CreateElement("soap", "Body", EnvelopeNamespace)
            envelope.AppendChild(body)
            body.AppendChild(NewElement(doc, Request.MethodName, ns, Request.Params))
            Return doc.OuterXml
        End Function

        Private Shared Function NewElement(ByVal Doc As XmlDocument, ByVal QualifiedName As String, ByVal Ns As String, ByVal Values As Dictionary(Of String, String)) As XmlElement
            ' A prefix in QualifiedName becomes element.Prefix, bound to Ns. Children reuse it, so
            ' every parameter sits in the operation's namespace. With no prefix, the children
            ' share the default namespace.
            Dim element As XmlElement = Doc.CreateElement(QualifiedName, Ns)
            If Values IsNot Nothing Then
                For Each pair In Values
                    Dim child = Doc.CreateElement(element.Prefix, pair.Key, Ns)
                    ' Nothing gives an empty element; InnerText escapes characters such as < and
                    ' &.
                    child.InnerText = If(pair.Value, String.Empty)
                    element.AppendChild(child)
                Next
            End If
            Return element
        End Function

        Public Function Invoke(ByVal Request As WsRequestInfo) As WsResponseInfo
            Dim response As New WsResponseInfo
            If String.IsNullOrWhiteSpace(Url) Then
                response.ResponseExceptionInfo = New WsExceptionInfo With {.Status = "NoUrl", .Message = "No hay una dirección configurada para el servicio."}
                Return response
            End If
            ' The envelope is built before the Try, so errors while building it reach the caller
            ' instead of the response.
            Dim payload As Byte() = Encoding.UTF8.GetBytes(BuildEnvelope(Request))
            Dim web = DirectCast(WebRequest.Create(Url), HttpWebRequest)
            web.Method = "POST"
            web.ContentType = "text/xml; charset=utf-8"
            ' SOAP 1.1 sends the action in quotes; a Nothing SoapAction gives "" (two quotes).
            web.Headers.Add("SOAPAction", """" & Request.SoapAction & """")
            ' The length is the UTF-8 byte count, not the character count, because one character
            ' can take several bytes.
            web.ContentLength = payload.Length
            Try
                Using stream = web.GetRequestStream()
                    stream.Write(payload, 0, payload.Length)
                End Using
                ' HttpWebRequest throws WebException for 4xx and 5xx statuses. SOAP faults usually
                ' come with HTTP 500, so they are read in the handler below.
                Using reply = DirectCast(web.GetResponse(), HttpWebResponse)
                    response.StatusCode = reply.StatusCode
                    ReadReply(reply, response)
                End Using
            Catch ex As WebException
                ' ex.Response is Nothing when no reply came back, so only ex.Status and ex.Message
                ' describe the failure.
                Dim reply = TryCast(ex.Response, HttpWebResponse)
                If reply IsNot Nothing Then
                    Using reply
                        response.StatusCode = reply.StatusCode
                        ReadReply(reply, response)
                    End Using
                End If
                ' A fault that ReadReply parsed keeps its faultcode and faultstring. Otherwise,
                ' e.g. an HTTP 404 with an HTML page gives Status ProtocolError, and
                ' ResponseString holds the page.
                If response.ResponseExceptionInfo Is Nothing Then
                    response.ResponseExceptionInfo = New WsExceptionInfo With {.Status = ex.Status.ToString(), .Message = ex.Message}
                End If
            End Try
            Return response
        End Function

        Private Shared Sub ReadReply(ByVal Reply As HttpWebResponse, ByVal Response As WsResponseInfo)
            Dim text As String
            Using reader As New IO.StreamReader(Reply.GetResponseStream())
                text = reader.ReadToEnd()
            End Using
            ' The raw text is stored first, so a reply that is not XML, or not a SOAP envelope, is
            ' still returned whole.
            Response.ResponseString = text
            Dim doc As New XmlDocument
            Try
                doc.LoadXml(text)
            Catch ex As XmlException
                Return
            End Try
            Dim manager As New XmlNamespaceManager(doc.NameTable)
            manager.AddNamespace("soap", EnvelopeNamespace)
            ' Only SOAP 1.1 envelopes match. A reply in any other namespace keeps its whole text
            ' as ResponseString.
            Dim fault = doc.SelectSingleNode("/soap:Envelope/soap:Body/soap:Fault", manager)
            If fault IsNot Nothing Then
                Response.ResponseExceptionInfo = New WsExceptionInfo With {
                    .Status = If(fault.SelectSingleNode("faultcode")?.InnerText, String.Empty),
                    .Message = If(fault.SelectSingleNode("faultstring")?.InnerText, String.Empty)}
                ' Cleared so callers do not take the fault XML for operation content.
                Response.ResponseString = String.Empty
                Return
            End If
            ' Example: a Body holding <GetDataResponse>…</GetDataResponse> gives that element with
            ' its markup; an empty Body keeps the raw text.
            Dim content = doc.SelectSingleNode("/soap:Envelope/soap:Body/*", manager)
            If content IsNot Nothing Then Response.ResponseString = content.OuterXml
        End Sub

    End Class

End Class
End Namespace

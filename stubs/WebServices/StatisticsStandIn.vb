' Stand-in, not the real service: 004's statistical service (WCF contract StatisticalService.IService,
' namespace http://tempuri.org/). It keeps what it is sent in its folder:
'   SubmitCheck(check)            stores the check as checks/<id>.xml and answers its new id.
'   GetLastProductVerification(product_name, hash)
'                                 the latest FechaVerificacion stored for that product and hash
'                                 (0001-01-01 when there is none).
'   SaveStatistics(datos)         unpacks the Base64 gzip package of log registers, stores it, and
'                                 answers the ids of the registers it holds.
Public Class StatisticsStandIn
    Inherits SoapService

    Private Shared ReadOnly Arrays As XNamespace = "http://schemas.microsoft.com/2003/10/Serialization/Arrays"
    Private ReadOnly checks As String
    Private ReadOnly packages As String

    Public Sub New(ByVal folder As String)
        checks = Directory.CreateDirectory(Path.Combine(folder, "checks")).FullName
        packages = Directory.CreateDirectory(Path.Combine(folder, "packages")).FullName
    End Sub

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        Select Case operation
            Case "SubmitCheck"
                Dim check As XElement = Arg(request, "check")
                If check Is Nothing Then Throw New ArgumentException("No check sent")
                Dim id As Integer = Directory.GetFiles(checks).Length + 1
                check.Elements().Where(Function(e) e.Name.LocalName = "Id").Remove()
                check.Add(New XElement(check.Name.Namespace + "Id", id))
                check.Save(Path.Combine(checks, id.ToString() & ".xml"))
                Return Reply(request, id)
            Case "GetLastProductVerification"
                Dim product As String = Param(request, "product_name")
                Dim hash As String = Param(request, "hash")
                Dim last As Date = Date.MinValue
                For Each file As String In Directory.GetFiles(checks)
                    Dim check As XElement = XElement.Load(file)
                    If Member(check, "Producto") = product AndAlso Member(check, "Hash") = hash Then
                        Dim fecha As Date = Xml.XmlConvert.ToDateTime(Member(check, "FechaVerificacion"), Xml.XmlDateTimeSerializationMode.RoundtripKind)
                        If fecha > last Then last = fecha
                    End If
                Next
                Return Reply(request, Xml.XmlConvert.ToString(last, Xml.XmlDateTimeSerializationMode.RoundtripKind))
            Case "SaveStatistics"
                Dim package As String
                Using zip As New IO.Compression.GZipStream(New MemoryStream(Convert.FromBase64String(Param(request, "datos"))), IO.Compression.CompressionMode.Decompress),
                      reader As New StreamReader(zip, Text.Encoding.UTF8)
                    package = reader.ReadToEnd()
                End Using
                File.WriteAllText(Path.Combine(packages, String.Format("{0:yyyyMMddHHmmssfff}.xml", DateTime.Now)), package)
                ' The package is a run of <register> entries whose first <id> is the log entry's id.
                Dim ids = Text.RegularExpressions.Regex.Matches(package, "<register>\s*<id>(\d+)</id>").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) Integer.Parse(m.Groups(1).Value))
                Return Reply(request, New Object() {New XAttribute(XNamespace.Xmlns + "b", Arrays.NamespaceName), ids.Select(Function(id) New XElement(Arrays + "int", id))})
            Case Else
                Throw Unknown(operation)
        End Select
    End Function

    Private Shared Function Member(ByVal check As XElement, ByVal name As String) As String
        Dim element As XElement = check.Elements().FirstOrDefault(Function(e) e.Name.LocalName = name)
        Return If(element Is Nothing, Nothing, element.Value)
    End Function
End Class

' Stand-in, not the real service: the report XML writer that 006's XmlWriterService calls
' (namespace http://tempuri.org/WS_EscribeXML/Service1), over a folder of files.
'   EscribeXML(DS, Nombre)          writes the DataSet's XML (with its schema) under Nombre.
'   ExisteRPT(Nombre)               says whether Nombre has been written.
'   GetTemp(Nombre)                 opens a new temp for Nombre and gives its name.
'   EscribeXMLTemp(DS, Nombre, Temp) adds DS to the temp as the next piece of Nombre.
'   JuntaTrozosXML(Nombre, NombreOriginal, NombreArchTemp) joins Nombre's pieces, in the order
'                                   written, into one DataSet written under NombreOriginal.
'   BorraXMLTemp(Nombre, Temp)      deletes Nombre from the temp, or from the folder when Temp is
'                                   empty; an emptied temp goes too.
' A False answer means there was nothing to act on; a bad name or DataSet gives a SOAP fault.
Public Class XmlWriterStandIn
    Inherits SoapService

    Private ReadOnly folder As String
    Private ReadOnly temps As String

    Public Sub New(ByVal folder As String)
        Me.folder = folder
        Me.temps = Path.Combine(folder, "temp")
        Directory.CreateDirectory(temps)
    End Sub

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        Dim nombre As String = Param(request, "Nombre")
        Select Case operation
            Case "EscribeXML"
                ReadDataSet(request).WriteXml(FileIn(folder, nombre), XmlWriteMode.WriteSchema)
                Return Reply(request, True)
            Case "ExisteRPT"
                Return Reply(request, File.Exists(FileIn(folder, nombre)))
            Case "GetTemp"
                Dim temp As String = Path.GetFileNameWithoutExtension(FileIn(folder, nombre)) & "_" & Guid.NewGuid().ToString("N").Substring(0, 8)
                Directory.CreateDirectory(Path.Combine(temps, temp))
                Return Reply(request, temp)
            Case "EscribeXMLTemp"
                Dim temp As String = FileIn(temps, Param(request, "Temp"))
                If Not Directory.Exists(temp) Then Return Reply(request, False)
                Dim pieces As String = Directory.CreateDirectory(FileIn(temp, nombre)).FullName
                Dim piece As String = Path.Combine(pieces, (Directory.GetFiles(pieces).Length + 1).ToString() & ".xml")
                ReadDataSet(request).WriteXml(piece, XmlWriteMode.WriteSchema)
                Return Reply(request, True)
            Case "JuntaTrozosXML"
                Dim pieces As String = FileIn(FileIn(temps, Param(request, "NombreArchTemp")), nombre)
                If Not Directory.Exists(pieces) Then Return Reply(request, False)
                Dim whole As DataSet = Nothing
                For Each piece As String In Directory.GetFiles(pieces).OrderBy(Function(f) Integer.Parse(Path.GetFileNameWithoutExtension(f)))
                    Dim part As New DataSet()
                    part.ReadXml(piece, XmlReadMode.ReadSchema)
                    If whole Is Nothing Then whole = part Else whole.Merge(part)
                Next
                If whole Is Nothing Then Return Reply(request, False)
                whole.WriteXml(FileIn(folder, Param(request, "NombreOriginal")), XmlWriteMode.WriteSchema)
                Return Reply(request, True)
            Case "BorraXMLTemp"
                Dim temp As String = Param(request, "Temp")
                If String.IsNullOrEmpty(temp) Then
                    Dim target As String = FileIn(folder, nombre)
                    If Not File.Exists(target) Then Return Reply(request, False)
                    File.Delete(target)
                    Return Reply(request, True)
                End If
                Dim tempFolder As String = FileIn(temps, temp)
                Dim pieces As String = FileIn(tempFolder, nombre)
                If Not Directory.Exists(pieces) Then Return Reply(request, False)
                Directory.Delete(pieces, True)
                If Not Directory.EnumerateFileSystemEntries(tempFolder).Any() Then Directory.Delete(tempFolder)
                Return Reply(request, True)
            Case Else
                Throw Unknown(operation)
        End Select
    End Function

    ''' <summary>A name the caller gave, as a path inside the given folder.</summary>
    Private Shared Function FileIn(ByVal parent As String, ByVal name As String) As String
        If String.IsNullOrWhiteSpace(name) OrElse name.IndexOfAny({"/"c, "\"c}) >= 0 OrElse name = "." OrElse name = ".." Then
            Throw New ArgumentException("Not a file name: '" & name & "'")
        End If
        Return Path.Combine(parent, name)
    End Function

    ''' <summary>The DataSet sent as DS: its inline schema, then its rows as a diffgram.</summary>
    Private Shared Function ReadDataSet(ByVal request As XElement) As DataSet
        Dim sent As XElement = Arg(request, "DS")
        Dim schema As XElement = If(sent Is Nothing, Nothing, sent.Element(XNamespace.Get("http://www.w3.org/2001/XMLSchema") + "schema"))
        If schema Is Nothing Then Throw New ArgumentException("No DataSet sent")
        Dim ds As New DataSet()
        ds.ReadXmlSchema(schema.CreateReader())
        Dim diffgram As XElement = sent.Element(XNamespace.Get("urn:schemas-microsoft-com:xml-diffgram-v1") + "diffgram")
        If diffgram IsNot Nothing Then ds.ReadXml(diffgram.CreateReader(), XmlReadMode.DiffGram)
        Return ds
    End Function
End Class

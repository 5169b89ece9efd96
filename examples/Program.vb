''' <summary>
''' Runs one of two demos chosen by the single command-line argument. "xmlwriter" builds a one-row
''' DataSet and makes four XmlWriterService calls on one file name, printing each result.
''' "ciudadano" serializes a ciudadano object to XML text with XmlSerializer, prints the text, then
''' deserializes it and prints the fields read back. Any other argument, or any number of arguments
''' other than one, prints the usage line and exits with code 2.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        ' With zero or several arguments the empty string is selected, so the call falls through
        ' to Case Else.
        Select Case If(args.Length = 1, args(0), "")
            Case "xmlwriter" : XmlWriterExample()
            Case "ciudadano" : CiudadanoExample()
            Case Else
                Console.Error.WriteLine("usage: mono Examples.exe xmlwriter|ciudadano")
                Environment.Exit(2)
        End Select
    End Sub

    ''' <summary>006's XmlWriterService at the URL in Examples.exe.config (the stand-in on port 8731).</summary>
    Sub XmlWriterExample()
        Dim ds As New DataSet("Reporte")
        Dim ventas As DataTable = ds.Tables.Add("Ventas")
        ventas.Columns.Add("Producto")
        ventas.Columns.Add("Monto", GetType(Decimal))
        ventas.Rows.Add("Libro", 12.5D)

        Dim service As New XmlWriterService()
        ' The calls run in this order (write, check, delete, check) so the second ExisteRPT
        ' reports on ventas.xml after BorraXMLTemp; BorraXMLTemp gets an empty string as its
        ' second argument.
        Console.WriteLine("EscribeXML   {0}", service.EscribeXML(ds, "ventas.xml"))
        Console.WriteLine("ExisteRPT    {0}", service.ExisteRPT("ventas.xml"))
        Console.WriteLine("BorraXMLTemp {0}", service.BorraXMLTemp("ventas.xml", ""))
        Console.WriteLine("ExisteRPT    {0}", service.ExisteRPT("ventas.xml"))
    End Sub

    ''' <summary>003's ciudadano written to XML and read back with XmlSerializer.</summary>
    Sub CiudadanoExample()
        Dim person As New LORVAVEX.MINETRA.xBook.WSConsultaCiudadano.ciudadano()
        person.NUI = "1712345678"
        person.Nombre = "ANA MARIA PEREZ"
        person.FechaNacimiento = "01/02/1990"

        Dim serializer As New XmlSerializer(GetType(LORVAVEX.MINETRA.xBook.WSConsultaCiudadano.ciudadano))
        Dim xml As New StringWriter()
        serializer.Serialize(xml, person)
        Console.WriteLine(xml.ToString())

        ' A fresh StringReader over the same text is read back, so the printed fields show which
        ' values survive the round trip.
        Dim back = CType(serializer.Deserialize(New StringReader(xml.ToString())), LORVAVEX.MINETRA.xBook.WSConsultaCiudadano.ciudadano)
        Console.WriteLine("read back: {0}, {1}, {2}", back.NUI, back.Nombre, back.FechaNacimiento)
    End Sub
End Module

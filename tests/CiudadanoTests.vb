Imports System.IO
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.xBook.WSConsultaCiudadano
Imports Xunit

Public Class CiudadanoTests
    <Fact>
    Public Sub RoundTripKeepsElementOrderAndNamespaces()
        Dim person As New ciudadano()
        person.Clase = "C"
        person.Acta = "123"
        person.Calle = "Main"
        Dim serializer As New XmlSerializer(GetType(ciudadano))
        Dim writer As New StringWriter()
        serializer.Serialize(writer, person)

        Dim root = XElement.Parse(writer.ToString())
        Assert.Equal("ciudadano", root.Name.LocalName)
        ' Elements follow their Order attributes, not the order they were set in, and are
        ' unqualified; a property never set gives no element.
        Assert.Equal({"Acta", "Calle", "Clase"}, root.Elements().Select(Function(e) e.Name.LocalName).ToArray())
        Assert.All(root.Elements(), Sub(e) Assert.Equal("", e.Name.NamespaceName))

        Dim back = CType(serializer.Deserialize(New StringReader(writer.ToString())), ciudadano)
        Assert.Equal("123", back.Acta)
        Assert.Equal("Main", back.Calle)
        Assert.Equal("C", back.Clase)
        Assert.Null(back.Apellidos)
    End Sub
End Class

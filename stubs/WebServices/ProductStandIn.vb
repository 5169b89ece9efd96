' Stand-in, not the real services: the product store and update service, both 002/004's
' ProductsService (namespace http://tempuri.org/) and the ObtieneProductos call of 009's
' MainForm.GetNewProductsVersions. It lists the products it holds in its folder, one file a
' product:
'   <Producto Nombre="..." Descripcion="..." Exe="..." Icono="(base64)" Url="..."
'             TipoInstalacion="1" Automatico="false" Bloquea="SubproductoA|SubproductoB">
'     <Version Numero="1.2.0.0" Fecha="2024-01-31" UrlDescarga="..." Boletin="..." UrlBoletin="...">
'       <Archivo Nombre="x.exe" Reemplazar="true"/>  <Regla Operador="..." Valor="..." Accion="1"/>
'     </Version>
'   </Producto>
' Every product answers unpaid: Bloqueada is True (002), and ProductosPorBloquear gives its
' Bloquea list (009). Only SetPaid, called in-process, makes one paid. RegisterProductVersion
' keeps each project's versions in registered/<ProjectId>.xml.
Public Class ProductStandIn
    Inherits SoapService

    Private ReadOnly folder As String
    Private ReadOnly paid As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal folder As String)
        Me.folder = folder
        Directory.CreateDirectory(Path.Combine(folder, "registered"))
    End Sub

    Public Sub SetPaid(ByVal product As String)
        SyncLock paid
            paid.Add(product)
        End SyncLock
    End Sub

    Private Function IsPaid(ByVal product As XElement) As Boolean
        SyncLock paid
            Return paid.Contains(Attr(product, "Nombre"))
        End SyncLock
    End Function

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        Dim ns As XNamespace = request.Name.Namespace
        Select Case operation
            Case "GetProductos"
                Return Reply(request, Products().Select(Function(p) New XElement(ns + "CLS_ProductoInfo",
                    New XElement(ns + "Nombre", Attr(p, "Nombre")),
                    New XElement(ns + "Version", Attr(Latest(p), "Numero")),
                    New XElement(ns + "Descripcion", Attr(p, "Descripcion")),
                    New XElement(ns + "URL", Attr(p, "Url")),
                    New XElement(ns + "Automatico", Attr(p, "Automatico") = "true"),
                    New XElement(ns + "AplicarReglas", Latest(p) IsNot Nothing AndAlso Latest(p).Elements("Regla").Any()),
                    New XElement(ns + "EXE", Attr(p, "Exe")),
                    New XElement(ns + "ImageBase64", Attr(p, "Icono")),
                    New XElement(ns + "Bloqueada", Not IsPaid(p)))))
            Case "GetLastProducts"
                Return Reply(request, Products().Select(Function(p) New XElement(ns + "CLS_ProductoInfo",
                    New XElement(ns + "Nombre", Attr(p, "Nombre")),
                    New XElement(ns + "Version", Attr(Latest(p), "Numero")),
                    New XElement(ns + "Automatico", Attr(p, "Automatico") = "true"),
                    New XElement(ns + "AplicarReglas", False),
                    New XElement(ns + "Bloqueada", Not IsPaid(p)))))
            Case "GetInstalacion"
                Dim version As XElement = Versions(Param(request, "Satellite")).FirstOrDefault(Function(v) Attr(v, "Numero") = Param(request, "Version"))
                If version Is Nothing Then Return New XElement(ns + "GetInstalacionResponse")
                Return Reply(request, {
                    New XElement(ns + "Producto", Attr(version.Parent, "Nombre")),
                    New XElement(ns + "Version", Attr(version, "Numero")),
                    New XElement(ns + "Fecha", XmlDate(version)),
                    New XElement(ns + "URLDescarga", Attr(version, "UrlDescarga")),
                    New XElement(ns + "Boletin", Attr(version, "Boletin")),
                    New XElement(ns + "URLBoletin", Attr(version, "UrlBoletin")),
                    New XElement(ns + "Archivos", version.Elements("Archivo").Select(Function(a) New XElement(ns + "CLS_ArchivoInfo",
                        New XElement(ns + "Nombre", Attr(a, "Nombre")),
                        New XElement(ns + "Version", Attr(version, "Numero")),
                        New XElement(ns + "Replace", Attr(a, "Reemplazar") = "true")))),
                    New XElement(ns + "Reglas", version.Elements("Regla").Select(Function(r) New XElement(ns + "CLS_ReglaInfo",
                        New XElement(ns + "Operador", Attr(r, "Operador")),
                        New XElement(ns + "Valor", Attr(r, "Valor")),
                        New XElement(ns + "Accion", If(Attr(r, "Accion"), "0")),
                        New XElement(ns + "Parametros", Attr(r, "Parametros")))))})
            Case "GetHistorialVersiones"
                Dim oldVersion As New Version(Param(request, "OldVersion"))
                Dim newVersion As New Version(Param(request, "NewVersion"))
                Return Reply(request, Versions(Param(request, "Satellite")).
                    Where(Function(v) New Version(Attr(v, "Numero")) > oldVersion AndAlso New Version(Attr(v, "Numero")) <= newVersion).
                    Select(Function(v) New XElement(ns + "CLS_VersionBoletinInfo",
                        New XElement(ns + "Version", Attr(v, "Numero")),
                        New XElement(ns + "Fecha", XmlDate(v)),
                        New XElement(ns + "Boletin", Attr(v, "Boletin")),
                        New XElement(ns + "URLBoletin", Attr(v, "UrlBoletin")))))
            Case "RegisterProductVersion"
                Dim file As String = Path.Combine(folder, "registered", Integer.Parse(Param(request, "ProjectId")).ToString() & ".xml")
                Dim project As XElement = If(IO.File.Exists(file), XElement.Load(file), New XElement("Proyecto"))
                project.Elements("Producto").Where(Function(p) Attr(p, "Nombre") = Param(request, "Product")).Remove()
                project.Add(New XElement("Producto", New XAttribute("Nombre", Param(request, "Product")), New XAttribute("Version", Param(request, "Version"))))
                project.Save(file)
                Return New XElement(ns + "RegisterProductVersionResponse")
            Case "ObtieneProductos"
                ' 009 reads this answer into a DataSet: every row needs every column.
                Return New XElement(ns + "ObtieneProductosResponse", Products().Select(Function(p) New XElement("ProductosProxyValueObj",
                    New XElement("DescripcionCorta", If(Attr(p, "Nombre"), "")),
                    New XElement("Archivo", If(Attr(p, "Exe"), "")),
                    New XElement("Version", If(Attr(Latest(p), "Numero"), "")),
                    New XElement("Icono", If(Attr(p, "Icono"), "")),
                    New XElement("CarpetaURL", If(Attr(p, "Url"), "")),
                    New XElement("TipoInstalacion", If(Attr(p, "TipoInstalacion"), "1")),
                    New XElement("ProductosPorBloquear", If(IsPaid(p), "", If(Attr(p, "Bloquea"), ""))),
                    New XElement("URLBoletin", If(Attr(Latest(p), "UrlBoletin"), "")))))
            Case Else
                Throw Unknown(operation)
        End Select
    End Function

    Private Function Products() As IEnumerable(Of XElement)
        Return Directory.GetFiles(folder, "*.xml").OrderBy(Function(f) f, StringComparer.Ordinal).Select(Function(f) XElement.Load(f)).ToList()
    End Function

    Private Function Versions(ByVal product As String) As IEnumerable(Of XElement)
        Dim found As XElement = Products().FirstOrDefault(Function(p) Attr(p, "Nombre") = product)
        If found Is Nothing Then Return Enumerable.Empty(Of XElement)()
        Return found.Elements("Version").OrderBy(Function(v) New Version(Attr(v, "Numero"))).ToList()
    End Function

    Private Shared Function Latest(ByVal product As XElement) As XElement
        Return product.Elements("Version").OrderBy(Function(v) New Version(Attr(v, "Numero"))).LastOrDefault()
    End Function

    Private Shared Function Attr(ByVal element As XElement, ByVal name As String) As String
        If element Is Nothing OrElse element.Attribute(name) Is Nothing Then Return Nothing
        Return element.Attribute(name).Value
    End Function

    Private Shared Function XmlDate(ByVal version As XElement) As String
        Dim fecha As String = Attr(version, "Fecha")
        If fecha Is Nothing Then Return Xml.XmlConvert.ToString(Date.MinValue, Xml.XmlDateTimeSerializationMode.Unspecified)
        Return Xml.XmlConvert.ToString(Date.Parse(fecha, Globalization.CultureInfo.InvariantCulture), Xml.XmlDateTimeSerializationMode.Unspecified)
    End Function
End Class

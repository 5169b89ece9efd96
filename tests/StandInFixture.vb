Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports WebServicesStandIn
Imports Xunit

''' <summary>
''' Starts the web services stand-in once for the tests that call a service, on the port that
''' app.config's service URLs name, over a fresh data folder.
''' </summary>
Public Class StandInFixture
    Implements IDisposable

    Public ReadOnly Server As StandInServer

    Public Sub New()
        ApplyAppConfigSettings()
        Server = New StandInServer(8731, Path.Combine(Path.GetTempPath(), "standin-" & Guid.NewGuid().ToString("N")))
        Server.Start()
    End Sub

    ''' <summary>
    ''' Adds a version of a product to the store (products/NAME.xml), downloadable as a zip of its
    ''' library Prod.NAME.dll and its program NAME.exe, each holding the version's number; with
    ''' setup, the version has that setup rule (Accion 2).
    ''' </summary>
    Public Sub Store(ByVal product As String, ByVal version As String, Optional ByVal setup As String = Nothing)
        Dim folder As String = Path.Combine(Server.DataFolder, product & version)
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, "Prod." & product & ".dll"), version)
            File.WriteAllText(Path.Combine(folder, product & ".exe"), version)
            IO.Compression.ZipFile.CreateFromDirectory(folder, folder & ".zip")
        End If
        Dim catalog As String = Path.Combine(Server.DataFolder, "products", product & ".xml")
        Dim entry As XElement = If(File.Exists(catalog), XElement.Load(catalog), New XElement("Producto", New XAttribute("Nombre", product), New XAttribute("Descripcion", product), New XAttribute("Exe", product & ".exe")))
        entry.Add(New XElement("Version", New XAttribute("Numero", version), New XAttribute("Fecha", "2024-01-31"), New XAttribute("UrlDescarga", New Uri(folder & ".zip").AbsoluteUri),
                               New XElement("Archivo", New XAttribute("Nombre", "Prod." & product & ".dll"), New XAttribute("Reemplazar", "true")),
                               New XElement("Archivo", New XAttribute("Nombre", product & ".exe"), New XAttribute("Reemplazar", "true")),
                               If(setup Is Nothing, Nothing, New XElement("Regla", New XAttribute("Accion", "2"), New XAttribute("Parametros", setup)))))
        entry.Save(catalog)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        Directory.Delete(Server.DataFolder, True)
    End Sub

    ''' <summary>
    ''' Mono's settings provider reads application settings from the entry assembly's config file,
    ''' and the runner's app domain has no entry assembly. This gives each settings class named in
    ''' app.config's applicationSettings the values written there, as .NET Framework would.
    ''' </summary>
    Private Shared Sub ApplyAppConfigSettings()
        Dim group As ConfigurationSectionGroup = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).GetSectionGroup("applicationSettings")
        Dim assemblies As Assembly() = GetType(StandInFixture).Assembly.GetReferencedAssemblies().Select(Function(name) Assembly.Load(name)).ToArray()
        For Each section As ClientSettingsSection In group.Sections
            Dim settingsType As Type = assemblies.Select(Function(a) a.GetType(section.SectionInformation.Name)).First(Function(t) t IsNot Nothing)
            Dim settings = CType(settingsType.GetField("defaultInstance", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), ApplicationSettingsBase)
            For Each setting As SettingElement In section.Settings
                settings(setting.Name) = setting.Value.ValueXml.InnerText
            Next
        Next
    End Sub
End Class

<CollectionDefinition("WebServices")>
Public Class WebServicesCollection
    Implements ICollectionFixture(Of StandInFixture)
End Class

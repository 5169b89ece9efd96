' Keeps an XML file in the current working directory that lists, for each named satellite, its
' version and the names and versions of its files. LoadXML reads the whole list and SaveXML
' rewrites the whole file, so every update reads, changes and rewrites the full list. AddFiles and
' SaveCurrentDLLs both follow that path: they drop every entry with the satellite name they
' update, append fresh entries for it, and save, leaving other satellites' entries unchanged.
Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.ProductsService
Imports System.Xml.Serialization

Namespace Classes

    Public Class CLS_ProductsDLL

        ' Declaración de la clase de datos
        Public Class SateliteInfo
            ''' <summary>
            ''' Each entry is one file of one satellite, so a satellite with three files takes three
            ''' entries that repeat its name and version.
            ''' </summary>
            Public Property NameSatelite As String
            Public Property VersionSatelite As String
            Public Property NameDll As String
            Public Property VersionDll As String
        End Class

        '  Declaración de la constante que define el nombre del archivo XML
        Public Const filename As String = "DDLProducts.xml"

        ''' <summary>
        ''' Replaces all stored entries for Satellite with one entry per item of Archivos. For
        ''' example, stored entries A, A, B plus AddFiles("A", "2.0", three files) save B and three
        ''' new A entries, four in all. Any exception, including those from LoadXML or SaveXML, ends
        ''' the method without reaching the caller.
        ''' </summary>
        Public Shared Sub AddFiles(Satellite As String, Version As String, Archivos As ProductsService.CLS_ArchivoInfo())

            Try

                ' Obtiene el listado de archivos actualmente registrados
                Dim CurrentSatelite As List(Of SateliteInfo) = LoadXML()

                ' Creando un nuevo set de datos con la informacion actual
                Dim Temporal As New List(Of SateliteInfo)

                ' LoadXML returns Nothing when the file does not exist yet, so the list then
                ' starts empty.
                If CurrentSatelite IsNot Nothing Then

                    For Each SateliteData In CurrentSatelite
                        Dim Satelite As New SateliteInfo
                        Satelite.NameSatelite = SateliteData.NameSatelite
                        Satelite.VersionSatelite = SateliteData.VersionSatelite
                        Satelite.NameDll = SateliteData.NameDll
                        Satelite.VersionDll = SateliteData.VersionDll
                        Temporal.Add(Satelite)
                    Next

                End If

                ' Eliminando los datos que estan marcados como el satelite actual
                If Temporal.Count > 0 Then
                    ' The match on the satellite name is exact and case-sensitive, and it removes
                    ' every earlier entry for that name before the new ones are added.
                    Temporal.RemoveAll(Function(T) T.NameSatelite = Satellite)
                End If


                For Each Archivo In Archivos
                    Dim Satelite As New SateliteInfo
                    Satelite.NameSatelite = Satellite
                    Satelite.VersionSatelite = Version
                    Satelite.NameDll = Archivo.Nombre
                    Satelite.VersionDll = Archivo.Version
                    Temporal.Add(Satelite)
                Next

                SaveXML(Temporal)

            Catch ex As Exception

            End Try

        End Sub

        Public Shared Function LoadXML() As List(Of SateliteInfo)

            Try

                Dim Serializable As Object = Nothing

                ' Determina el nombre del archivo
                Dim XmlName As String = Path.Combine(Environment.CurrentDirectory, filename)
                ' Callers must treat Nothing as "no list yet", not as an error.
                If Not File.Exists(XmlName) Then Return Nothing ' No existe el archivo

                Using reader As New StreamReader(XmlName)
                    Dim xs As New XmlSerializer(GetType(List(Of SateliteInfo)))
                    Serializable = xs.Deserialize(reader)
                End Using

                ' ** Siempre regresa al lugar donde se mando a llamar el metodo 
                '    con los datos serializados que encontro
                Return Serializable

            Catch ex As Exception
                ' Any read or deserialization failure is rethrown with a new message, and only the
                ' original message text is kept.
                Throw New Exception(String.Format("No se pudo recuperar la configuracion actual del manager. (ERR: {0})", ex.Message))

            End Try

        End Function

        Public Shared Sub SaveXML(Satelite As List(Of SateliteInfo))

            Try

                ' No hay datos
                If Satelite Is Nothing Then Satelite = New List(Of SateliteInfo)
                ' The serializer is built from the runtime type of the list, which here is the
                ' same List(Of SateliteInfo) type that LoadXML reads back.
                Dim xs As XmlSerializer = New XmlSerializer(Satelite.GetType())
                Using memoryStream As MemoryStream = New MemoryStream()
                    Using xmlWriter As StreamWriter = New StreamWriter(memoryStream, Encoding.UTF8)
                        xs.Serialize(xmlWriter, Satelite)
                        Dim xmlText As String = Encoding.UTF8.GetString(memoryStream.ToArray())
                        ' The target file is rebuilt from the same working-directory path that
                        ' LoadXML reads, and its whole content is replaced.
                        File.WriteAllBytes(Path.Combine(Environment.CurrentDirectory, filename), memoryStream.ToArray())
                    End Using
                End Using

            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo guardar la configuracion actual del manager. (ERR: {0})", ex.Message))

            End Try

        End Sub

        Public Shared Sub SaveCurrentDLLs()

            Try

                Dim Curr_List As List(Of SateliteInfo) = Nothing

                ' Obtiene los datos actuales
                Dim Serializable As List(Of SateliteInfo) = LoadXML()

                If Serializable IsNot Nothing Then
                    ' The loaded list is changed in place, and entries of other satellites stay as
                    ' they are.
                    Curr_List = Serializable
                    ' Solo elimina los satelites que ya existen
                    Curr_List.RemoveAll(Function(X) X.NameSatelite = Product.Hubble)
                Else
                    ' No hay lista, la creamos
                    Curr_List = New List(Of SateliteInfo)
                End If

                ' Lee los archivos de la carpeta de los productos
                Dim di As New IO.DirectoryInfo(Application.StartupPath)
                ' Every file in the startup folder is listed, whatever its extension. This folder
                ' can differ from the working directory where the XML file is kept.
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                Dim fi As IO.FileInfo

                ' Solo obtiene la version del producto
                Dim Version = "N/A"
                ' The version is read from the file-version resource of this one file, and it
                ' stays "N/A" when that file is missing.
                Dim ProductPath = String.Format("{0}\{1}", Application.StartupPath, CLS_Prod.CHK_MINETRA)
                If IO.File.Exists(ProductPath) Then
                    Version = System.Diagnostics.FileVersionInfo.GetVersionInfo(ProductPath).FileVersion
                End If

                For Each fi In aryFi
                    Dim Info As New SateliteInfo
                    Info.NameSatelite = Product.Hubble
                    Info.VersionSatelite = Version
                    Info.NameDll = fi.Name
                    ' Each file gets the product version, not its own file version, so all entries
                    ' added here share one version value.
                    Info.VersionDll = Version
                    Curr_List.Add(Info)
                Next

                ' Finalmente, graba lo datos actuales en el XML
                SaveXML(Curr_List)

            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo actualizar la configuracion actual del manager. (ERR: {0})", ex.Message))

            End Try


        End Sub

    End Class

End Namespace

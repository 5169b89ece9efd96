Imports System.Xml

Namespace BusinessLayer
''' <summary>
''' Connection settings of the corporate DbMinetra database, kept in their own file next to the
''' project configuration. As in CLS_Config99, each value is encrypted on its own and the whole
''' document is encrypted again when written.
''' </summary>
Public Class CLS_ConfigCorp

    Private Const RootNode As String = "ConfigCorp"
    Private Const DbNode As String = "DbMinetra"

    Private PathConfigFile As String

    Public Property DbMinetraServer As String = String.Empty
    Public Property DbMinetraUser As String = String.Empty
    Public Property DbMinetraPassword As String = String.Empty
    Public Property DbMinetraDataBase As String = String.Empty

    ''' <summary>
    ''' The file is Name plus ".cfg" in the working directory; a rooted Name is used as it is.
    ''' </summary>
    Sub New(ByVal Name As String)
        PathConfigFile = IO.Path.Combine(Environment.CurrentDirectory, Name & ".cfg")
    End Sub

    ''' <summary>
    ''' Name of the data set that holds the corporate tables.
    ''' </summary>
    Public ReadOnly Property CORP_Dataset As String
        Get
            Return "DsCorp"
        End Get
    End Property

    ''' <summary>
    ''' Name of the projects table inside CORP_Dataset.
    ''' </summary>
    Public ReadOnly Property CORP_DTProjects As String
        Get
            Return "DtProjects"
        End Get
    End Property

    ''' <summary>
    ''' SQL Server authentication string for DbMinetra; empty while no server is set.
    ''' </summary>
    Public ReadOnly Property DbMinetraConnectionString As String
        Get
            If String.IsNullOrWhiteSpace(DbMinetraServer) Then Return String.Empty
            Return DataAccess.SqlHelper.BuildSQLConnectionString(DbMinetraServer.Trim, DbMinetraUser.Trim, DbMinetraPassword, DbMinetraDataBase.Trim)
        End Get
    End Property

    ''' <summary>
    ''' Loads the settings. Without a file, one is written with the current (empty) values. A
    ''' file that is not a document of this class, or a value that does not decrypt, leaves the
    ''' setting empty.
    ''' </summary>
    Public Sub Read()
        If Not IO.File.Exists(PathConfigFile) Then
            Save()
            Return
        End If
        Dim text As String = IO.File.ReadAllText(PathConfigFile)
        If Funciones.IsBase64String(text) Then text = CLS_Encryption.AES256_Decrypt(text)

        DbMinetraServer = String.Empty
        DbMinetraUser = String.Empty
        DbMinetraPassword = String.Empty
        DbMinetraDataBase = String.Empty
        If String.IsNullOrWhiteSpace(text) Then Return

        Dim doc As New XmlDocument
        Try
            doc.LoadXml(text)
        Catch ex As XmlException
            Return
        End Try
        Dim node As XmlElement = TryCast(doc.SelectSingleNode("/" & RootNode & "/" & DbNode), XmlElement)
        If node Is Nothing Then Return
        DbMinetraServer = CLS_Encryption.Decrypt(node.GetAttribute("Server"))
        DbMinetraUser = CLS_Encryption.Decrypt(node.GetAttribute("User"))
        DbMinetraPassword = CLS_Encryption.Decrypt(node.GetAttribute("Password"))
        DbMinetraDataBase = CLS_Encryption.Decrypt(node.GetAttribute("DataBase"))
    End Sub

    Public Sub Save()
        Dim doc As New XmlDocument
        Dim root As XmlElement = doc.CreateElement(RootNode)
        doc.AppendChild(root)
        Dim node As XmlElement = doc.CreateElement(DbNode)
        node.SetAttribute("Server", CLS_Encryption.Encrypt(DbMinetraServer))
        node.SetAttribute("User", CLS_Encryption.Encrypt(DbMinetraUser))
        node.SetAttribute("Password", CLS_Encryption.Encrypt(DbMinetraPassword))
        node.SetAttribute("DataBase", CLS_Encryption.Encrypt(DbMinetraDataBase))
        root.AppendChild(node)
        IO.File.WriteAllText(PathConfigFile, CLS_Encryption.AES256_Encrypt(doc.OuterXml))
    End Sub

End Class
End Namespace

Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml.Serialization
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' A project's three databases (eBook or system, pass, Welravia), its connection strings, the
    ''' list of projects kept on this computer (Projects.dat), the copy kept in DbMinetra (table
    ''' ARK_PROYECTOS), backups, and the creation and copy of projects. The licence service
    ''' decides whether a project may be created; its refusal stops the creation with this class's
    ''' own message. Long tasks report their progress in the first row of ProgressTable.
    ''' </summary>
    Public Class CLS_Project

        ''' <summary>
        ''' The connection columns of ARK_PROYECTOS, kept encrypted.
        ''' </summary>
        Private Shared ReadOnly EncryptedFields As String() = {
            CLS_ProjectInfo.FieldName.EbookServer, CLS_ProjectInfo.FieldName.EbookUser, CLS_ProjectInfo.FieldName.EbookPassword, CLS_ProjectInfo.FieldName.EbookDatabase,
            CLS_ProjectInfo.FieldName.ConfigServer, CLS_ProjectInfo.FieldName.ConfigUser, CLS_ProjectInfo.FieldName.ConfigPassword, CLS_ProjectInfo.FieldName.ConfigDatabase,
            CLS_ProjectInfo.FieldName.PasswordServer, CLS_ProjectInfo.FieldName.PasswordUser, CLS_ProjectInfo.FieldName.PasswordPassword, CLS_ProjectInfo.FieldName.PasswordDatabase,
            CLS_ProjectInfo.FieldName.MinetraServer, CLS_ProjectInfo.FieldName.MinetraUser, CLS_ProjectInfo.FieldName.MinetraPassword, CLS_ProjectInfo.FieldName.MinetraDatabase}

        Public Sub New()
            ProgressTable = New PROCNASA.Data.GeneralTables.ProgressTableDataTable
            ProgressTable.Rows.Add(ProgressTable.NewRow())
        End Sub

        Public Property ProgressTable As PROCNASA.Data.GeneralTables.ProgressTableDataTable

        ''' <summary>
        ''' The file of the projects list, Projects.dat in the working directory.
        ''' </summary>
        Public Property ProjectsFileName As String = Path.Combine(Environment.CurrentDirectory, "Projects.dat")

#Region "Projects list"

        ''' <summary>
        ''' Writes the list to ProjectsFileName as XML, encrypted as a whole (it holds the
        ''' databases' passwords).
        ''' </summary>
        Public Sub SerializeProjects(ByVal Projects As List(Of CLS_ProjectInfo))
            Using Writer As New StringWriter
                Call New XmlSerializer(GetType(List(Of CLS_ProjectInfo))).Serialize(Writer, Projects)
                File.WriteAllText(ProjectsFileName, CLS_Encryption.AES256_Encrypt(Writer.ToString()))
            End Using
        End Sub

        ''' <summary>
        ''' The list SerializeProjects wrote; an empty list while there is no file.
        ''' </summary>
        Public Function DeserializeProjects() As List(Of CLS_ProjectInfo)
            If Not File.Exists(ProjectsFileName) Then Return New List(Of CLS_ProjectInfo)
            Dim Text As String = CLS_Encryption.AES256_Decrypt(File.ReadAllText(ProjectsFileName))
            If String.IsNullOrEmpty(Text) Then Throw New Exception(String.Format("El archivo de proyectos {0} no es válido.", ProjectsFileName))
            Using Reader As New StringReader(Text)
                Return CType(New XmlSerializer(GetType(List(Of CLS_ProjectInfo))).Deserialize(Reader), List(Of CLS_ProjectInfo))
            End Using
        End Function

#End Region

#Region "Connections"

        ''' <summary>
        ''' The configuration of the project: the eBook database is the system one, and ProjectCode
        ''' is the project's Id. An empty user means Windows authentication.
        ''' </summary>
        Public Function GetConnectionStringsObject(ByVal Project As CLS_ProjectInfo) As CLS_Config99
            Dim Config As New CLS_Config99
            With Config
                ' The pass and Welravia servers go first: while they are blank, setting the system
                ' server copies its credentials into them.
                .ServerPassword = Text(Project.PasswordServer)
                .UsernamePassword = Text(Project.PasswordUser)
                .PasswordPassword = Text(Project.PasswordPassword)
                .DbPass = Text(Project.PasswordDatabase)
                .ServerWelravia = Text(Project.WelraviaServer)
                .UsernameWelravia = Text(Project.WelraviaUser)
                .PasswordWelravia = Text(Project.WelraviaPassword)
                .DbWelravia = Text(Project.WelraviaDatabase)
                .Server = Text(Project.EbookServer)
                .Username = Text(Project.EbookUser)
                .Password = Text(Project.EbookPassword)
                .DbSystem = Text(Project.EbookDatabase)
                .ProjectCode = Project.Id.ToString()
                .ProjectName = Text(Project.ConfigurationName)
                .LicenseCode = Project.IdSerial.ToString()
                .LicenseObjectId = Text(Project.LicenseObjectId)
                .LicenseSerial = Text(Project.LicenseSerial)
                .SystemConnectionString = SystemConnectionString(Project)
                .PassConnectionString = PassConnectionString(Project)
                .WelraviaConnectionString = WelraviaConnectionString(Project)
            End With
            Return Config
        End Function

        ''' <summary>
        ''' Opens each of the three databases; the first that does not open throws, naming it.
        ''' </summary>
        Public Function VerifyConnectionToProjectDatabases(ByVal Project As CLS_ProjectInfo) As Boolean
            VerifyConnection(SystemConnectionString(Project), Project.EbookDatabase, Project.EbookServer)
            VerifyConnection(PassConnectionString(Project), Project.PasswordDatabase, Project.PasswordServer)
            VerifyConnection(WelraviaConnectionString(Project), Project.WelraviaDatabase, Project.WelraviaServer)
            Return True
        End Function

        ''' <summary>
        ''' Brings the project's databases up to this version: the objects each one needs are
        ''' created where missing, the internal books verified, and the project's version
        ''' (Exe_Version) is recorded in Welravia.
        ''' </summary>
        Public Function VerifyProjectDatabases(ByVal Project As CLS_ProjectInfo) As Boolean
            Progress(5, "Verificando la conexión con las bases de datos del proyecto")
            VerifyConnectionToProjectDatabases(Project)
            Progress(25, "Verificando la base de datos del sistema")
            ApplyScript("eBook", SystemConnectionString(Project))
            Progress(50, "Verificando la base de datos de seguridad")
            ApplyScript("Pass", PassConnectionString(Project))
            Progress(75, "Verificando la base de datos de Welravia")
            ApplyScript("Welravia", WelraviaConnectionString(Project))
            ' The internal books' tables and default rows, on the project's system database: their
            ' classes read the open project (GLOBAL.CONFIG), so it is this one while they run.
            Dim OpenProject As CLS_Config99 = [GLOBAL].CONFIG
            Try
                [GLOBAL].CONFIG = GetConnectionStringsObject(Project)
                Call New eBOOK.BusinessLayer.CLS_InternalBook_StructVerification With {.ProgressTable = ProgressTable}.ExecuteBookVerification()
            Finally
                [GLOBAL].CONFIG = OpenProject
            End Try
            If Not String.IsNullOrWhiteSpace(Project.Exe_Version) Then
                Progress(90, "Registrando la versión del proyecto")
                Dim ProductData As New Welravia.DataLayer.CLS_ProductInfo With {.ConnectionString = WelraviaConnectionString(Project)}
                Dim Product = ProductData.GetEntityObject()
                If Product Is Nothing Then
                    ProductData.Insert(New Welravia.EntityObjects.CLS_ProductInfo With {.WelraviaVersion = Project.Exe_Version})
                Else
                    Product.WelraviaVersion = Project.Exe_Version
                    ProductData.Update(Product)
                End If
            End If
            Progress(100, "Bases de datos del proyecto verificadas")
            Return True
        End Function

#End Region

#Region "Backups"

        ''' <summary>
        ''' A backup is written by the server on its own disk: it can be made when the server
        ''' answers and the three databases are on it.
        ''' </summary>
        Public Function BackupCanBeDone(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PassDatabase As String, ByVal WelraviaDatabase As String) As Boolean
            Try
                Dim Master As String = ConnectionString(Server, UserName, Password, "master")
                For Each Database In {EbookDatabase, PassDatabase, WelraviaDatabase}
                    If String.IsNullOrWhiteSpace(Database) Then Return False
                    If IsDBNull(SqlHelper.ExecuteScalar("SELECT DB_ID(@NAME)", Master, New SqlParameter("@NAME", Database))) Then Return False
                Next
                Return True
            Catch ex As SqlException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Backs the three databases up, each to "&lt;database&gt;_&lt;date&gt;_&lt;time&gt;.bak"
        ''' in the server's backup folder.
        ''' </summary>
        Public Sub BackupProject(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PassDatabase As String, ByVal WelraviaDatabase As String)
            For Each Database In {EbookDatabase, PassDatabase, WelraviaDatabase}
                Backup(ConnectionString(Server, UserName, Password, Database))
            Next
        End Sub

        Public Sub BackupProject(ByVal Config As CLS_Config99)
            For Each Connection In {Config.SystemConnectionString, Config.PassConnectionString, Config.WelraviaConnectionString}
                Backup(Connection)
            Next
        End Sub

#End Region

#Region "Creation"

        ''' <summary>
        ''' Creates a project of the licence: the licence service must allow one more project and
        ''' register it (its Id goes to ProjectInfo.Id); then the databases asked for are created
        ''' and all three are brought up to this version. AllowSelectDatabase means Windows
        ''' authentication.
        ''' </summary>
        Public Sub CreateProject(ByVal LicenseInfo As CLS_LicenseInfo, ByVal ProjectInfo As CLS_ProjectInfo, ByVal CreatePassDatabase As Boolean, ByVal CreateWelraviaDatabase As Boolean, ByVal CreateEbookDatabase As Boolean, ByVal LicenseServiceProxy As CLS_LicenseServiceProxy, ByVal AllowSelectDatabase As Boolean)
            If AllowSelectDatabase Then UseWindowsAuthentication(ProjectInfo)
            RegisterProject(LicenseInfo, ProjectInfo, LicenseServiceProxy)

            Progress(30, "Creando las bases de datos del proyecto")
            If CreateEbookDatabase Then CreateDatabase(ProjectInfo.EbookServer, ProjectInfo.EbookUser, ProjectInfo.EbookPassword, ProjectInfo.EbookDatabase)
            If CreatePassDatabase Then CreateDatabase(ProjectInfo.PasswordServer, ProjectInfo.PasswordUser, ProjectInfo.PasswordPassword, ProjectInfo.PasswordDatabase)
            If CreateWelraviaDatabase Then CreateDatabase(ProjectInfo.WelraviaServer, ProjectInfo.WelraviaUser, ProjectInfo.WelraviaPassword, ProjectInfo.WelraviaDatabase)

            VerifyProjectDatabases(ProjectInfo)
        End Sub

        ''' <summary>
        ''' Creates a project as a copy of another: after the licence service registers it, each of
        ''' the source's databases is backed up and restored under the new project's name on the
        ''' new project's server. Returns the new project's Id.
        ''' </summary>
        Public Function CopyProject(ByVal LicenseInfo As CLS_LicenseInfo, ByVal SourceProjectInfo As CLS_ProjectInfo, ByVal ProjectInfo As CLS_ProjectInfo, ByVal LicenseServiceProxy As CLS_LicenseServiceProxy, ByVal AllowSelectDatabase As Boolean) As Integer
            If AllowSelectDatabase Then UseWindowsAuthentication(ProjectInfo)
            ProjectInfo.Exe_Version = SourceProjectInfo.Exe_Version
            RegisterProject(LicenseInfo, ProjectInfo, LicenseServiceProxy)

            Progress(30, "Copiando la base de datos del sistema")
            CopyDatabase(SystemConnectionString(SourceProjectInfo), ProjectInfo.EbookServer, ProjectInfo.EbookUser, ProjectInfo.EbookPassword, ProjectInfo.EbookDatabase)
            Progress(45, "Copiando la base de datos de seguridad")
            CopyDatabase(PassConnectionString(SourceProjectInfo), ProjectInfo.PasswordServer, ProjectInfo.PasswordUser, ProjectInfo.PasswordPassword, ProjectInfo.PasswordDatabase)
            Progress(60, "Copiando la base de datos de Welravia")
            CopyDatabase(WelraviaConnectionString(SourceProjectInfo), ProjectInfo.WelraviaServer, ProjectInfo.WelraviaUser, ProjectInfo.WelraviaPassword, ProjectInfo.WelraviaDatabase)

            VerifyProjectDatabases(ProjectInfo)
            Return ProjectInfo.Id
        End Function

        ''' <summary>
        ''' Creates the DbMinetra database of the project's Minetra* fields (when missing) and its
        ''' objects.
        ''' </summary>
        Public Sub CreateDbMinetraDatabase(ByVal ProjectInfo As CLS_ProjectInfo)
            CreateDatabase(ProjectInfo.MinetraServer, ProjectInfo.MinetraUser, ProjectInfo.MinetraPassword, ProjectInfo.MinetraDatabase)
            ApplyScript("DbMinetra", ConnectionString(ProjectInfo.MinetraServer, ProjectInfo.MinetraUser, ProjectInfo.MinetraPassword, ProjectInfo.MinetraDatabase))
        End Sub

        Private Sub RegisterProject(ByVal LicenseInfo As CLS_LicenseInfo, ByVal ProjectInfo As CLS_ProjectInfo, ByVal LicenseServiceProxy As CLS_LicenseServiceProxy)
            Progress(5, "Verificando la licencia")
            If Not LicenseServiceProxy.CanCreateNewProject(LicenseInfo.SerialKey) Then
                Throw New Exception("La licencia no permite crear más proyectos.")
            End If
            Progress(15, "Registrando el proyecto en el servicio de licencias")
            Dim ProjectId As Integer = LicenseServiceProxy.CreateProject(ProjectInfo)
            If ProjectId <= 0 Then Throw New Exception("El servicio de licencias no registró el proyecto.")
            ProjectInfo.Id = ProjectId
        End Sub

#End Region

#Region "DbMinetra (local server)"

        ''' <summary>
        ''' Keeps the project in DbMinetra, under the licence's serial key, when DbMinetra is
        ''' configured (CONFIG_CORP); False when it is not.
        ''' </summary>
        Public Function SaveLicenseToLocalServer(ByVal ProjectInfo As CLS_ProjectInfo, ByVal LicenseInfo As CLS_LicenseInfo) As Boolean
            If String.IsNullOrEmpty([GLOBAL].CONFIG_CORP.DbMinetraConnectionString) Then Return False
            Return SaveProjectsLocal(ProjectInfo, LicenseInfo.SerialKey) > 0
        End Function

        ''' <summary>
        ''' Adds the project to ARK_PROYECTOS of DbMinetra, or updates it when that licence already
        ''' has it (same PROJECTID); returns its CVE_ENC, which is also kept as CONSECUTIVO.
        ''' </summary>
        Public Function SaveProjectsLocal(ByVal ProjectInfo As CLS_ProjectInfo, ByVal SerialKey As String) As Integer
            Dim Connection As String = [GLOBAL].CONFIG_CORP.DbMinetraConnectionString
            Dim Values = ProjectValues(ProjectInfo, SerialKey)
            Dim Existing = SqlHelper.ExecuteScalar("SELECT CVE_ENC FROM ARK_PROYECTOS WHERE PROJECTID = @PROJECTID AND LICENSESERIAL = @LICENSESERIAL", Connection,
                                                   New SqlParameter("@PROJECTID", ProjectInfo.Id), New SqlParameter("@LICENSESERIAL", Text(SerialKey)))
            Dim Id As Integer
            If Existing IsNot Nothing AndAlso Not IsDBNull(Existing) Then
                Id = CInt(Existing)
                Dim Assignments = Values.Keys.Select(Function(Column) String.Format("{0} = @{0}", Column))
                SqlHelper.ExecuteNonQuery(String.Format("UPDATE ARK_PROYECTOS SET {0} WHERE CVE_ENC = @CVE_ENC", String.Join(", ", Assignments)), Connection,
                                          Parameters(Values).Concat({New SqlParameter("@CVE_ENC", Id)}).ToArray())
            Else
                Id = CInt(SqlHelper.ExecuteScalar(String.Format("INSERT INTO ARK_PROYECTOS ({0}) VALUES ({1}); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                                                                String.Join(", ", Values.Keys), String.Join(", ", Values.Keys.Select(Function(Column) "@" & Column))),
                                                  Connection, Parameters(Values)))
            End If
            SqlHelper.ExecuteNonQuery("UPDATE ARK_PROYECTOS SET CONSECUTIVO = @CVE_ENC WHERE CVE_ENC = @CVE_ENC", Connection, New SqlParameter("@CVE_ENC", Id))
            Return Id
        End Function

        ''' <summary>
        ''' Sends the project to the DbMinetra web service; its answer (0 when it keeps nothing).
        ''' </summary>
        Public Function SaveProjectsWS(ByVal ProjectInfo As CLS_ProjectInfo) As Integer
            Using Service As New DbMinetraWS.Service
                Return Service.SaveProject(New DbMinetraWS.CLS_ProjectInfo With {
                    .Id = ProjectInfo.Id, .CreationDate = ProjectInfo.CreationDate, .ProjectName = ProjectInfo.ConfigurationName, .ProjectKey = ProjectInfo.ProjectKey,
                    .EbookServer = ProjectInfo.EbookServer, .EbookUser = ProjectInfo.EbookUser, .EbookPassword = ProjectInfo.EbookPassword, .EbookDataBase = ProjectInfo.EbookDatabase,
                    .WelraviaServer = ProjectInfo.WelraviaServer, .WelraviaUser = ProjectInfo.WelraviaUser, .WelraviaPassword = ProjectInfo.WelraviaPassword, .WelraviaDataBase = ProjectInfo.WelraviaDatabase,
                    .PasswordServer = ProjectInfo.PasswordServer, .PasswordUser = ProjectInfo.PasswordUser, .PasswordPassword = ProjectInfo.PasswordPassword, .PasswordDataBase = ProjectInfo.PasswordDatabase,
                    .LicenseObjectId = ProjectInfo.LicenseObjectId, .LicenseSerial = ProjectInfo.LicenseSerial, .Exe_Version = ProjectInfo.Exe_Version, .Consecutivo = ProjectInfo.Consecutivo})
            End Using
        End Function

        ''' <summary>
        ''' The licence's projects kept in DbMinetra, decrypted.
        ''' </summary>
        Public Function GetProjects(ByVal SerialKey As String) As List(Of CLS_ProjectInfo)
            Dim Projects As New List(Of CLS_ProjectInfo)
            For Each Row As DataRow In Corp.DataLayer.CLS_Projects_DAL.GetProjectsDbMinetra(SerialKey).Rows
                Projects.Add(GetEntityObjectDecrypt(Row))
            Next
            Return Projects
        End Function

        ''' <summary>
        ''' The licence's projects kept in DbMinetra as a table, decrypted, with the grid columns
        ''' ProjectId and Nombre added.
        ''' </summary>
        Public Function GetProjectsTable(ByVal SerialKey As String) As DataTable
            Dim Table As DataTable = Corp.DataLayer.CLS_Projects_DAL.GetProjectsDbMinetra(SerialKey)
            Table.Columns.Add("ProjectId", GetType(Integer))
            Table.Columns.Add("Nombre", GetType(String))
            For Each Row As DataRow In Table.Rows
                For Each Column In EncryptedFields
                    If Table.Columns.Contains(Column) AndAlso Not IsDBNull(Row(Column)) Then Row(Column) = CLS_Encryption.Decrypt(CStr(Row(Column)))
                Next
                Row("ProjectId") = Row(CLS_ProjectInfo.FieldName.ProjectId)
                Row("Nombre") = Row(CLS_ProjectInfo.FieldName.ProjectName)
            Next
            Return Table
        End Function

#End Region

#Region "Rows"

        ''' <summary>
        ''' The project of a row of ARK_PROYECTOS (the CLS_ProjectInfo.FieldName columns) or of the
        ''' projects tables of Chk_Net's forms (PROJECT_CODE, PROJECT_KEY, PROJECT_NAME,
        ''' CREATION_DATE, WELRAVIA*, LICENSE_TITULAR_KEY, LICENSE_SERIAL, LICENSE_Consecutivo).
        ''' Values are taken as they are.
        ''' </summary>
        Public Function GetEntityObject(ByVal Row As DataRow) As CLS_ProjectInfo
            Return GetEntityObject(Row, Function(Value) Value)
        End Function

        ''' <summary>
        ''' As GetEntityObject, for rows of ARK_PROYECTOS, whose connection values are encrypted.
        ''' </summary>
        Public Function GetEntityObjectDecrypt(ByVal Row As DataRow) As CLS_ProjectInfo
            Return GetEntityObject(Row, AddressOf CLS_Encryption.Decrypt)
        End Function

        Private Function GetEntityObject(ByVal Row As DataRow, ByVal Plain As Func(Of String, String)) As CLS_ProjectInfo
            Dim Name As String = Field(Row, CLS_ProjectInfo.FieldName.ProjectName, "PROJECT_NAME")
            Return New CLS_ProjectInfo With {
                .Id = ToInteger(Field(Row, CLS_ProjectInfo.FieldName.ProjectId, "PROJECT_CODE")),
                .CreationDate = ToDate(Row, CLS_ProjectInfo.FieldName.CreationDate, "CREATION_DATE"),
                .ProjectKey = Field(Row, CLS_ProjectInfo.FieldName.ProjectKey, "PROJECT_KEY"),
                .ProjectCode = Field(Row, CLS_ProjectInfo.FieldName.ProjectCode, "PROJECT_KEY"),
                .ConfigurationName = Name, .ProjectName = Name,
                .EbookServer = Plain(Field(Row, CLS_ProjectInfo.FieldName.EbookServer)),
                .EbookUser = Plain(Field(Row, CLS_ProjectInfo.FieldName.EbookUser)),
                .EbookPassword = Plain(Field(Row, CLS_ProjectInfo.FieldName.EbookPassword)),
                .EbookDatabase = Plain(Field(Row, CLS_ProjectInfo.FieldName.EbookDatabase)),
                .WelraviaServer = Plain(Field(Row, CLS_ProjectInfo.FieldName.ConfigServer, "WELRAVIASERVER")),
                .WelraviaUser = Plain(Field(Row, CLS_ProjectInfo.FieldName.ConfigUser, "WELRAVIAUSER")),
                .WelraviaPassword = Plain(Field(Row, CLS_ProjectInfo.FieldName.ConfigPassword, "WELRAVIAPASSWORD")),
                .WelraviaDatabase = Plain(Field(Row, CLS_ProjectInfo.FieldName.ConfigDatabase, "WELRAVIADATABASE")),
                .PasswordServer = Plain(Field(Row, CLS_ProjectInfo.FieldName.PasswordServer)),
                .PasswordUser = Plain(Field(Row, CLS_ProjectInfo.FieldName.PasswordUser)),
                .PasswordPassword = Plain(Field(Row, CLS_ProjectInfo.FieldName.PasswordPassword)),
                .PasswordDatabase = Plain(Field(Row, CLS_ProjectInfo.FieldName.PasswordDatabase)),
                .MinetraServer = Plain(Field(Row, CLS_ProjectInfo.FieldName.MinetraServer)),
                .MinetraUser = Plain(Field(Row, CLS_ProjectInfo.FieldName.MinetraUser)),
                .MinetraPassword = Plain(Field(Row, CLS_ProjectInfo.FieldName.MinetraPassword)),
                .MinetraDatabase = Plain(Field(Row, CLS_ProjectInfo.FieldName.MinetraDatabase)),
                .LicenseObjectId = Field(Row, CLS_ProjectInfo.FieldName.LicenseObjectId, "LICENSE_TITULAR_KEY"),
                .LicenseSerial = Field(Row, CLS_ProjectInfo.FieldName.LicenseSerial, "LICENSE_SERIAL"),
                .Consecutivo = ToInteger(Field(Row, CLS_ProjectInfo.FieldName.Consecutivo, "LICENSE_Consecutivo")),
                .Exe_Version = Field(Row, CLS_ProjectInfo.FieldName.ExeVersion)}
        End Function

        ''' <summary>
        ''' The first of the named columns the row has with a value, as text; empty when none.
        ''' </summary>
        Private Shared Function Field(ByVal Row As DataRow, ByVal ParamArray Names As String()) As String
            For Each Name In Names
                If Row.Table.Columns.Contains(Name) AndAlso Not IsDBNull(Row(Name)) Then Return Convert.ToString(Row(Name)).Trim()
            Next
            Return String.Empty
        End Function

        Private Shared Function ToDate(ByVal Row As DataRow, ByVal ParamArray Names As String()) As Date
            For Each Name In Names
                If Row.Table.Columns.Contains(Name) AndAlso Not IsDBNull(Row(Name)) Then Return CDate(Row(Name))
            Next
            Return New Date(1900, 1, 1)
        End Function

        Private Shared Function ToInteger(ByVal Value As String) As Integer
            Dim Result As Integer
            Integer.TryParse(Value, Result)
            Return Result
        End Function

        ''' <summary>
        ''' The ARK_PROYECTOS values of a project, the connection ones encrypted.
        ''' </summary>
        Private Shared Function ProjectValues(ByVal Project As CLS_ProjectInfo, ByVal SerialKey As String) As Dictionary(Of String, Object)
            Dim Values As New Dictionary(Of String, Object) From {
                {CLS_ProjectInfo.FieldName.CreationDate, Project.CreationDate},
                {CLS_ProjectInfo.FieldName.ProjectId, Project.Id},
                {CLS_ProjectInfo.FieldName.ProjectKey, Text(Project.ProjectKey)},
                {CLS_ProjectInfo.FieldName.ProjectCode, Text(If(String.IsNullOrEmpty(Project.ProjectCode), Project.ProjectKey, Project.ProjectCode))},
                {CLS_ProjectInfo.FieldName.ProjectName, Text(If(String.IsNullOrEmpty(Project.ConfigurationName), Project.ProjectName, Project.ConfigurationName))},
                {CLS_ProjectInfo.FieldName.EbookServer, Project.EbookServer}, {CLS_ProjectInfo.FieldName.EbookUser, Project.EbookUser},
                {CLS_ProjectInfo.FieldName.EbookPassword, Project.EbookPassword}, {CLS_ProjectInfo.FieldName.EbookDatabase, Project.EbookDatabase},
                {CLS_ProjectInfo.FieldName.ConfigServer, Project.WelraviaServer}, {CLS_ProjectInfo.FieldName.ConfigUser, Project.WelraviaUser},
                {CLS_ProjectInfo.FieldName.ConfigPassword, Project.WelraviaPassword}, {CLS_ProjectInfo.FieldName.ConfigDatabase, Project.WelraviaDatabase},
                {CLS_ProjectInfo.FieldName.PasswordServer, Project.PasswordServer}, {CLS_ProjectInfo.FieldName.PasswordUser, Project.PasswordUser},
                {CLS_ProjectInfo.FieldName.PasswordPassword, Project.PasswordPassword}, {CLS_ProjectInfo.FieldName.PasswordDatabase, Project.PasswordDatabase},
                {CLS_ProjectInfo.FieldName.MinetraServer, Project.MinetraServer}, {CLS_ProjectInfo.FieldName.MinetraUser, Project.MinetraUser},
                {CLS_ProjectInfo.FieldName.MinetraPassword, Project.MinetraPassword}, {CLS_ProjectInfo.FieldName.MinetraDatabase, Project.MinetraDatabase},
                {CLS_ProjectInfo.FieldName.LicenseObjectId, Text(Project.LicenseObjectId)},
                {CLS_ProjectInfo.FieldName.LicenseSerial, Text(SerialKey)},
                {CLS_ProjectInfo.FieldName.ExeVersion, Project.Exe_Version}}
            For Each Column In EncryptedFields
                Values(Column) = CLS_Encryption.Encrypt(Text(CStr(Values(Column))))
            Next
            Return Values
        End Function

        Private Shared Function Parameters(ByVal Values As Dictionary(Of String, Object)) As SqlParameter()
            Return Values.Select(Function(Item) New SqlParameter("@" & Item.Key, If(Item.Value, DBNull.Value))).ToArray()
        End Function

#End Region

#Region "Helpers"

        Private Shared Function SystemConnectionString(ByVal Project As CLS_ProjectInfo) As String
            Return ConnectionString(Project.EbookServer, Project.EbookUser, Project.EbookPassword, Project.EbookDatabase)
        End Function

        Private Shared Function PassConnectionString(ByVal Project As CLS_ProjectInfo) As String
            Return ConnectionString(Project.PasswordServer, Project.PasswordUser, Project.PasswordPassword, Project.PasswordDatabase)
        End Function

        Private Shared Function WelraviaConnectionString(ByVal Project As CLS_ProjectInfo) As String
            Return ConnectionString(Project.WelraviaServer, Project.WelraviaUser, Project.WelraviaPassword, Project.WelraviaDatabase)
        End Function

        ''' <summary>
        ''' SQL Server authentication with the user given, Windows authentication without one.
        ''' </summary>
        Private Shared Function ConnectionString(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String) As String
            If Not String.IsNullOrWhiteSpace(UserName) Then Return SqlHelper.BuildSQLConnectionString(Text(Server), UserName.Trim(), Text(Password), Text(Database))
            Dim Builder As New SqlConnectionStringBuilder With {.DataSource = Text(Server), .InitialCatalog = Text(Database), .IntegratedSecurity = True}
            Return Builder.ConnectionString
        End Function

        Private Shared Function Text(ByVal Value As String) As String
            Return If(Value, String.Empty).Trim()
        End Function

        Private Shared Sub UseWindowsAuthentication(ByVal Project As CLS_ProjectInfo)
            Project.EbookUser = String.Empty : Project.EbookPassword = String.Empty
            Project.PasswordUser = String.Empty : Project.PasswordPassword = String.Empty
            Project.WelraviaUser = String.Empty : Project.WelraviaPassword = String.Empty
        End Sub

        Private Shared Sub VerifyConnection(ByVal Connection As String, ByVal Database As String, ByVal Server As String)
            If Not SqlHelper.VerifyDatabaseConnection(Connection) Then
                Throw New Exception(String.Format("No se pudo conectar con la base de datos {0} del servidor {1}.", Database, Server))
            End If
        End Sub

        Private Shared Sub CreateDatabase(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String)
            SqlHelper.ExecuteNonQuery("IF DB_ID(@NAME) IS NULL BEGIN DECLARE @SQL NVARCHAR(400) = N'CREATE DATABASE ' + QUOTENAME(@NAME); EXEC (@SQL) END",
                                      ConnectionString(Server, UserName, Password, "master"), New SqlParameter("@NAME", Text(Database)))
        End Sub

        ''' <summary>
        ''' Runs the database script of that name (Scripts/&lt;Name&gt;.sql, embedded in this
        ''' assembly); each script creates only the objects that are missing.
        ''' </summary>
        Private Shared Sub ApplyScript(ByVal Name As String, ByVal Connection As String)
            Dim Assembly = GetType(CLS_Project).Assembly
            Dim Resource As String = Assembly.GetManifestResourceNames().FirstOrDefault(Function(Item) Item.EndsWith("." & Name & ".sql", StringComparison.OrdinalIgnoreCase))
            If Resource Is Nothing Then Throw New Exception(String.Format("No se encontró el script de la base de datos {0}.", Name))
            Using Reader As New StreamReader(Assembly.GetManifestResourceStream(Resource))
                Using Db As New SqlConnection(Connection)
                    Db.Open()
                    SqlHelper.ExecuteNonQuery(Reader.ReadToEnd(), Db, Nothing, 0)
                End Using
            End Using
        End Sub

        Private Shared Sub Backup(ByVal Connection As String)
            Dim Database As String = New SqlConnectionStringBuilder(Connection).InitialCatalog
            Using Db As New SqlConnection(Connection)
                Db.Open()
                SqlHelper.ExecuteNonQuery("BACKUP DATABASE @Database TO DISK = @File WITH INIT", Db, Nothing, 0,
                                          New SqlParameter("@Database", Database), New SqlParameter("@File", String.Format("{0}_{1:yyyyMMdd_HHmmss}.bak", Database, Now)))
            End Using
        End Sub

        ''' <summary>
        ''' Backs the source database up (a copy-only backup, in the source server's backup folder)
        ''' and restores it under the new name, its files next to the original ones.
        ''' </summary>
        Private Shared Sub CopyDatabase(ByVal Source As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Database As String)
            Dim SourceDatabase As String = New SqlConnectionStringBuilder(Source).InitialCatalog
            Dim BackupFile As String = String.Format("{0}_copia_{1:yyyyMMdd_HHmmss}.bak", SourceDatabase, Now)
            Using Db As New SqlConnection(Source)
                Db.Open()
                SqlHelper.ExecuteNonQuery("BACKUP DATABASE @Database TO DISK = @File WITH COPY_ONLY, INIT", Db, Nothing, 0,
                                          New SqlParameter("@Database", SourceDatabase), New SqlParameter("@File", BackupFile))
            End Using
            Using Db As New SqlConnection(ConnectionString(Server, UserName, Password, "master"))
                Db.Open()
                Dim Files As DataTable = SqlHelper.ExecuteDatatable("RESTORE FILELISTONLY FROM DISK = @File", Db, Nothing, New SqlParameter("@File", BackupFile))
                Dim Moves As New List(Of String)
                Dim Arguments As New List(Of SqlParameter) From {New SqlParameter("@Database", Text(Database)), New SqlParameter("@File", BackupFile)}
                For Index As Integer = 0 To Files.Rows.Count - 1
                    Dim Physical As String = CStr(Files.Rows(Index)("PhysicalName"))
                    Dim Folder As String = Physical.Substring(0, Physical.LastIndexOf("\"c) + 1)
                    Moves.Add(String.Format("MOVE @Logical{0} TO @Physical{0}", Index))
                    Arguments.Add(New SqlParameter("@Logical" & Index, CStr(Files.Rows(Index)("LogicalName"))))
                    Arguments.Add(New SqlParameter("@Physical" & Index, String.Format("{0}{1}_{2}{3}", Folder, Text(Database), Index, Path.GetExtension(Physical))))
                Next
                SqlHelper.ExecuteNonQuery(String.Format("RESTORE DATABASE @Database FROM DISK = @File WITH {0}", String.Join(", ", Moves)), Db, Nothing, 0, Arguments.ToArray())
            End Using
        End Sub

        Private Sub Progress(ByVal Value As Integer, ByVal Message As String)
            Dim Row = ProgressTable(0)
            Row.Maximum = 100
            Row.Value = Value
            Row.Message = Message
            Application.DoEvents()
        End Sub

#End Region

    End Class
End Namespace

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Configuración del cliente (tabla Config99 de la base de datos de Welravia, o de DbMinetra
    ''' cuando la configuración se carga de allí). El registro general es el primero; cada usuario
    ''' puede tener el suyo (UserName).
    ''' </summary>
    Public Class CLS_CONFIG99
        ''' <summary>
        ''' Table name for callers; the SQL strings in this class write Config99 literally, so
        ''' changing this constant does not redirect them.
        ''' </summary>
        Public Const TableName As String = "Config99"

        ''' <summary>
        ''' Every name here must match a CLS_WelraviaConfigurationInfo.FieldName value read in
        ''' GetEntity, because looking up a DataRow by a column name that is not in the result
        ''' throws. Existing_Account_Option is left out and is read only by GetOptionType.
        ''' </summary>
        Private Const SelectColumns As String = "Id, ClientName, UserName, Image, ImageName, LogoFileData, LogoFileName, SmtpServer, SmtpPort, SmtpLogin, SmtpPass, " &
            "SmtpSSL, SendStatistics, BackupFrecuency, CultureFormat, Theme, Use_training_project, Last_production_project"

        Public Property ConnectionString As String

        ''' <summary>
        ''' [GLOBAL].CONFIG may be Nothing, and then ConnectionString stays Nothing until a caller
        ''' assigns it. Every query except GetConfigDbMinetra uses this property.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Lets a caller point the class at any database that holds a Config99 table instead of the
        ''' global Welravia connection.
        ''' </summary>
        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' El primer registro de la tabla; una configuración vacía (Id 0) si la tabla no tiene ninguno.
        ''' </summary>
        Public Function GetConfig() As CLS_WelraviaConfigurationInfo
            ' FirstConfig returns Nothing for an empty table, and If(...) replaces that with a
            ' fresh object, so this overload never returns Nothing.
            Return If(FirstConfig(ConnectionString, String.Empty), New CLS_WelraviaConfigurationInfo)
        End Function

        ''' <summary>
        ''' El registro del usuario; sin usuario, el primero de la tabla.
        ''' </summary>
        Public Function GetConfig(UserName As String) As CLS_WelraviaConfigurationInfo
            ' A null or empty user name falls back to the general record.
            If String.IsNullOrEmpty(UserName) Then Return GetConfig()
            ' Unlike the parameterless overload, this returns Nothing when the user has no row. If
            ' several rows share the user name, the lowest Id wins because FirstConfig orders by
            ' Id.
            Return FirstConfig(ConnectionString, "WHERE UserName = @UserName", SqlParam("@UserName", UserName))
        End Function

        ''' <summary>
        ''' El primer registro de Config99 en la base de datos DbMinetra.
        ''' </summary>
        Public Function GetConfigDbMinetra() As CLS_WelraviaConfigurationInfo
            ' Ignores the instance ConnectionString and reads through the corporate DbMinetra
            ' connection instead. It returns Nothing when that table is empty, because no If(...)
            ' fallback is applied here.
            Return FirstConfig([GLOBAL].CONFIG_CORP.DbMinetraConnectionString, String.Empty)
        End Function

        ''' <summary>
        ''' Shared reader for the GetConfig overloads. Condition is spliced into the SQL text
        ''' between the table and ORDER BY, so it only receives fixed text from this class, while
        ''' values travel in Parameters. ORDER BY Id makes "first" mean the lowest Id, which is the
        ''' same row UpdateTrainingProject targets with MIN(Id).
        ''' </summary>
        Private Function FirstConfig(Connection As String, Condition As String, ParamArray Parameters As SqlParameter()) As CLS_WelraviaConfigurationInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM Config99 {1} ORDER BY Id", SelectColumns, Condition), Connection, Parameters)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
            ' Only the first row of the result is mapped, even when the condition matches several.
            Return GetEntity(dt.Rows(0))
        End Function

        ''' <summary>
        ''' Maps one row to an entity. Each nullable column is copied only when it is not DBNull, so
        ''' otherwise the entity keeps its default. Id is read unconditionally.
        ''' </summary>
        Private Function GetEntity(row As DataRow) As CLS_WelraviaConfigurationInfo
            Dim Info As New CLS_WelraviaConfigurationInfo
            With Info
                .Id = row(CLS_WelraviaConfigurationInfo.FieldName.Id)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.ClientName)) Then .ClientName = row(CLS_WelraviaConfigurationInfo.FieldName.ClientName)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.UserName)) Then .UserName = row(CLS_WelraviaConfigurationInfo.FieldName.UserName)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.Image)) Then .Image = row(CLS_WelraviaConfigurationInfo.FieldName.Image)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.ImageName)) Then .ImageName = row(CLS_WelraviaConfigurationInfo.FieldName.ImageName)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.LogoFileData)) Then .LogoFileData = row(CLS_WelraviaConfigurationInfo.FieldName.LogoFileData)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.LogoFileName)) Then .LogoFileName = row(CLS_WelraviaConfigurationInfo.FieldName.LogoFileName)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpServer)) Then .SmtpServer = row(CLS_WelraviaConfigurationInfo.FieldName.SmtpServer)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpPort)) Then .SmtpPort = row(CLS_WelraviaConfigurationInfo.FieldName.SmtpPort)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpLogin)) Then .SmtpLogin = row(CLS_WelraviaConfigurationInfo.FieldName.SmtpLogin)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpPass)) Then .SmtpPass = row(CLS_WelraviaConfigurationInfo.FieldName.SmtpPass)
                ' The bit columns and BackupFrecuency are converted explicitly with CBool and
                ' CInt; the other columns rely on implicit conversion of the boxed value.
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpSSL)) Then .SmtpSSL = CBool(row(CLS_WelraviaConfigurationInfo.FieldName.SmtpSSL))
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.SendStatistics)) Then .SendStatistics = CBool(row(CLS_WelraviaConfigurationInfo.FieldName.SendStatistics))
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.BackupFrecuency)) Then .BackupFrecuency = CInt(row(CLS_WelraviaConfigurationInfo.FieldName.BackupFrecuency))
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.CultureFormat)) Then .CultureFormat = row(CLS_WelraviaConfigurationInfo.FieldName.CultureFormat)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.Theme)) Then .Theme = row(CLS_WelraviaConfigurationInfo.FieldName.Theme)
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.IsTraining)) Then .IsTraining = CBool(row(CLS_WelraviaConfigurationInfo.FieldName.IsTraining))
                If Not IsDBNull(row(CLS_WelraviaConfigurationInfo.FieldName.LastProductionProjectId)) Then .LastProductionProjectId = row(CLS_WelraviaConfigurationInfo.FieldName.LastProductionProjectId)
            End With
            Return Info
        End Function

        Public Function Insert(ConfigInfo As CLS_WelraviaConfigurationInfo) As Integer
            ' Existing_Account_Option is written as the literal 0, so a new record starts with
            ' GetOptionType returning 0. SCOPE_IDENTITY is cast to INT so that the scalar can go
            ' straight through CInt.
            Const Sql As String = "INSERT INTO Config99 (ClientName, UserName, Image, ImageName, LogoFileData, LogoFileName, SmtpServer, SmtpPort, SmtpLogin, SmtpPass, " &
                "SmtpSSL, SendStatistics, BackupFrecuency, CultureFormat, Theme, Use_training_project, Last_production_project, Existing_Account_Option) " &
                "VALUES (@ClientName, @UserName, @Image, @ImageName, @LogoFileData, @LogoFileName, @SmtpServer, @SmtpPort, @SmtpLogin, @SmtpPass, " &
                "@SmtpSSL, @SendStatistics, @BackupFrecuency, @CultureFormat, @Theme, @Use_training_project, @Last_production_project, 0); SELECT CAST(SCOPE_IDENTITY() AS INT)"
            ' The new identity is written back into the caller's object as well as returned.
            ConfigInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, ConfigParameters(ConfigInfo).ToArray()))
            Return ConfigInfo.Id
        End Function

        ''' <summary>
        ''' Guarda el registro y devuelve los renglones afectados. La opción de inicio
        ''' (Existing_Account_Option) no se toca aquí.
        ''' </summary>
        Public Function Update(ConfigInfo As CLS_WelraviaConfigurationInfo) As Integer
            Const Sql As String = "UPDATE Config99 SET ClientName = @ClientName, UserName = @UserName, Image = @Image, ImageName = @ImageName, LogoFileData = @LogoFileData, " &
                "LogoFileName = @LogoFileName, SmtpServer = @SmtpServer, SmtpPort = @SmtpPort, SmtpLogin = @SmtpLogin, SmtpPass = @SmtpPass, SmtpSSL = @SmtpSSL, " &
                "SendStatistics = @SendStatistics, BackupFrecuency = @BackupFrecuency, CultureFormat = @CultureFormat, Theme = @Theme, " &
                "Use_training_project = @Use_training_project, Last_production_project = @Last_production_project WHERE Id = @Id"
            ' Reuses the parameter list built for Insert and adds @Id. Every @name in the Sql
            ' above must exist in that list.
            Dim Parameters As List(Of SqlParameter) = ConfigParameters(ConfigInfo)
            Parameters.Add(SqlParam("@Id", ConfigInfo.Id))
            ' Returns 0 when no row has that Id; nothing is inserted in that case.
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Single source of column values for both Insert and Update, so a new column has to be
        ''' added here and in both SQL strings.
        ''' </summary>
        Private Function ConfigParameters(ConfigInfo As CLS_WelraviaConfigurationInfo) As List(Of SqlParameter)
            With ConfigInfo
                ' Image and LogoFileData go through SqlBinaryParam and everything else through
                ' SqlParam. BackupFrecuency passes through CInt so the parameter holds an integer,
                ' matching the CInt used when GetEntity reads it back.
                Return New List(Of SqlParameter) From {
                    SqlParam("@ClientName", .ClientName),
                    SqlParam("@UserName", .UserName),
                    SqlBinaryParam("@Image", .Image),
                    SqlParam("@ImageName", .ImageName),
                    SqlBinaryParam("@LogoFileData", .LogoFileData),
                    SqlParam("@LogoFileName", .LogoFileName),
                    SqlParam("@SmtpServer", .SmtpServer),
                    SqlParam("@SmtpPort", .SmtpPort),
                    SqlParam("@SmtpLogin", .SmtpLogin),
                    SqlParam("@SmtpPass", .SmtpPass),
                    SqlParam("@SmtpSSL", .SmtpSSL),
                    SqlParam("@SendStatistics", .SendStatistics),
                    SqlParam("@BackupFrecuency", CInt(.BackupFrecuency)),
                    SqlParam("@CultureFormat", .CultureFormat),
                    SqlParam("@Theme", .Theme),
                    SqlParam("@Use_training_project", .IsTraining),
                    SqlParam("@Last_production_project", .LastProductionProjectId)}
            End With
        End Function

        ''' <summary>
        ''' La imagen de fondo del registro general.
        ''' </summary>
        Public Function GetImageData() As Byte()
            ' Selects only the Image column, so the other columns, including the logo blob, are
            ' not fetched.
            Return FirstBytes("Image")
        End Function

        ''' <summary>
        ''' El logotipo del registro general.
        ''' </summary>
        Public Function GetLogoFileData() As Byte()
            Return FirstBytes("LogoFileData")
        End Function

        ''' <summary>
        ''' Column is formatted into the SQL text and only receives the fixed names above. The
        ''' column is read for every row ordered by Id, and only the first value is used. Returns
        ''' Nothing for an empty table or for a NULL in that first row.
        ''' </summary>
        Private Function FirstBytes(Column As String) As Byte()
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM Config99 ORDER BY Id", Column), ConnectionString)
            If dt Is Nothing OrElse dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Return CType(dt.Rows(0)(0), Byte())
        End Function

        ''' <summary>
        ''' Marca el registro general como proyecto de entrenamiento y guarda el último proyecto de
        ''' producción, al que se regresa al salir del entrenamiento.
        ''' </summary>
        Public Function UpdateTrainingProject(LastProductionProjectId As Integer) As Boolean
            ' Targets the lowest-Id row, the same row GetConfig() reads. Use_training_project is
            ' set to 1 unconditionally. On an empty table the subquery yields NULL, no row
            ' matches, and the result is False.
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE Config99 SET Use_training_project = 1, Last_production_project = @Last_production_project WHERE Id = (SELECT MIN(Id) FROM Config99)", ConnectionString,
                SqlParam("@Last_production_project", LastProductionProjectId)) > 0
        End Function

        ''' <summary>
        ''' La opción de menú que se ejecuta al iniciar (Id de NIVMEN00); 0 cuando no hay.
        ''' </summary>
        Public Function GetOptionType() As Integer
            ' Reads the column for all rows ordered by Id and uses the first. An empty table or a
            ' NULL gives 0, the same value that Insert and UpdateOptionTypeId write.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT Existing_Account_Option FROM Config99 ORDER BY Id", ConnectionString)
            If dt Is Nothing OrElse dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
            Return CInt(dt.Rows(0)(0))
        End Function

        ''' <summary>
        ''' Quita la opción de inicio (la deja en 0). Devuelve los renglones afectados.
        ''' </summary>
        Public Function UpdateOptionTypeId() As Integer
            ' There is no WHERE clause, so every row in the table is set to 0, not only the
            ' general record. The returned count is therefore the number of rows in Config99.
            Return SqlHelper.ExecuteNonQuery("UPDATE Config99 SET Existing_Account_Option = 0", ConnectionString)
        End Function

    End Class
End Namespace

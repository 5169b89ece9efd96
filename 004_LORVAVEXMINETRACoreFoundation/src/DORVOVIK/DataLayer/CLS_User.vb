Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Usuarios (tabla CG_USUARIOS de la base de datos de contraseñas). La contraseña se guarda
    ''' codificada con Funciones.Codifica_.
    ''' </summary>
    Public Class CLS_User
        Public Const TableName As String = "CG_USUARIOS"

        ''' <summary>
        ''' The same columns as the superuser list except TELEFONO, with Id as the key column. Query
        ''' and its callers read them by FieldName.
        ''' </summary>
        Private Const SelectColumns As String = "Id, INICPW, NOMBREPW, LOGIN, PASET, PUESTO, NIVEL, DIAINI, DIAFIN, HORAINI, HORAFIN, DIAS, EMAIL, CODIGO, IDJEFE, USAR_EMAIL"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString comes from the global configuration when it is loaded, and otherwise
        ''' stays Nothing until it is set.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.PassConnectionString
            End If
        End Sub

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' El usuario con ese login; Nothing si no existe.
        ''' </summary>
        Public Function GetEntityObject(UserName As String) As CLS_UserInfo
            ' If several users share a login, ORDER BY Id in Query and FirstOrNothing return the
            ' one with the lowest Id.
            Return FirstOrNothing(Query("LOGIN = @LOGIN", SqlParam("@LOGIN", UserName)))
        End Function

        ''' <summary>
        ''' A lookup by key that goes through the same Query, so the password comes back decoded
        ''' here too.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As CLS_UserInfo
            Return FirstOrNothing(Query("Id = @Id", SqlParam("@Id", Id)))
        End Function

        ''' <summary>
        ''' Writes the fifteen columns from UserParameters. The batch's SCOPE_IDENTITY() becomes
        ''' UserInfo.Id and is also returned.
        ''' </summary>
        Public Function Insert(UserInfo As CLS_UserInfo) As Integer
            Const Sql As String = "INSERT INTO CG_USUARIOS (INICPW, NOMBREPW, LOGIN, PASET, PUESTO, NIVEL, DIAINI, DIAFIN, HORAINI, HORAFIN, DIAS, EMAIL, CODIGO, IDJEFE, USAR_EMAIL) " &
                "VALUES (@INICPW, @NOMBREPW, @LOGIN, @PASET, @PUESTO, @NIVEL, @DIAINI, @DIAFIN, @HORAINI, @HORAFIN, @DIAS, @EMAIL, @CODIGO, @IDJEFE, @USAR_EMAIL); " &
                "SELECT CAST(SCOPE_IDENTITY() AS INT)"
            UserInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, UserParameters(UserInfo).ToArray()))
            Return UserInfo.Id
        End Function

        Public Function Update(UserInfo As CLS_UserInfo) As Integer
            Const Sql As String = "UPDATE CG_USUARIOS SET INICPW = @INICPW, NOMBREPW = @NOMBREPW, LOGIN = @LOGIN, PASET = @PASET, PUESTO = @PUESTO, NIVEL = @NIVEL, " &
                "DIAINI = @DIAINI, DIAFIN = @DIAFIN, HORAINI = @HORAINI, HORAFIN = @HORAFIN, DIAS = @DIAS, EMAIL = @EMAIL, CODIGO = @CODIGO, IDJEFE = @IDJEFE, " &
                "USAR_EMAIL = @USAR_EMAIL WHERE Id = @Id"
            Dim Parameters As List(Of SqlParameter) = UserParameters(UserInfo)
            Parameters.Add(SqlParam("@Id", UserInfo.Id))
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Shared by Insert and Update so both write the same columns. The password is encoded with
        ''' Funciones.Codifica_ here, to match Funciones.Decodifica_ in Query.
        ''' </summary>
        Private Shared Function UserParameters(UserInfo As CLS_UserInfo) As List(Of SqlParameter)
            With UserInfo
                Return New List(Of SqlParameter) From {
                    SqlParam("@INICPW", .Initials), SqlParam("@NOMBREPW", .Name), SqlParam("@LOGIN", .Login),
                    SqlParam("@PASET", Funciones.Codifica_(.Password)), SqlParam("@PUESTO", .PositionId), SqlParam("@NIVEL", .Level),
                    SqlParam("@DIAINI", .InitialDay), SqlParam("@DIAFIN", .FinalDay), SqlParam("@HORAINI", .InitialHour), SqlParam("@HORAFIN", .FinalHour),
                    SqlParam("@DIAS", .Days), SqlParam("@EMAIL", .Email), SqlParam("@CODIGO", .Code), SqlParam("@IDJEFE", .ChiefId), SqlParam("@USAR_EMAIL", .UseMail)}
            End With
        End Function

        ''' <summary>
        ''' Returns a raw DataTable for lookup lists with only five columns, no password, ordered by
        ''' initials rather than by Id.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT Id, INICPW, NOMBREPW, LOGIN, EMAIL FROM CG_USUARIOS ORDER BY INICPW", ConnectionString)
        End Function

        ''' <summary>
        ''' Filtra por los datos capturados del ejemplo: Id y puesto mayores que 0, iniciales, nombre,
        ''' login, correo y código no vacíos.
        ''' </summary>
        Public Function FindBy(UserInfo As CLS_UserInfo) As List(Of CLS_UserInfo)
            ' Conditions and parameters are added in pairs, one placeholder per value.
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            ' A Nothing example adds no filters, so FindBy returns every user.
            If UserInfo IsNot Nothing Then
                With UserInfo
                    ' Numbers take part only when above 0, and text only when not empty, each as
                    ' an exact match ANDed with the rest. For example, PositionId 4 and Initials
                    ' "ABC" give "PUESTO = @PUESTO AND INICPW = @INICPW".
                    If .Id > 0 Then Conditions.Add("Id = @Id") : Parameters.Add(SqlParam("@Id", .Id))
                    If .PositionId > 0 Then Conditions.Add("PUESTO = @PUESTO") : Parameters.Add(SqlParam("@PUESTO", .PositionId))
                    If Not String.IsNullOrEmpty(.Initials) Then Conditions.Add("INICPW = @INICPW") : Parameters.Add(SqlParam("@INICPW", .Initials))
                    If Not String.IsNullOrEmpty(.Name) Then Conditions.Add("NOMBREPW = @NOMBREPW") : Parameters.Add(SqlParam("@NOMBREPW", .Name))
                    If Not String.IsNullOrEmpty(.Login) Then Conditions.Add("LOGIN = @LOGIN") : Parameters.Add(SqlParam("@LOGIN", .Login))
                    If Not String.IsNullOrEmpty(.Email) Then Conditions.Add("EMAIL = @EMAIL") : Parameters.Add(SqlParam("@EMAIL", .Email))
                    If Not String.IsNullOrEmpty(.Code) Then Conditions.Add("CODIGO = @CODIGO") : Parameters.Add(SqlParam("@CODIGO", .Code))
                End With
            End If
            ' With no conditions, String.Join returns an empty string, and Query then omits the
            ' WHERE clause.
            Return Query(String.Join(" AND ", Conditions), Parameters.ToArray())
        End Function

        ''' <summary>
        ''' The ParamArray lets the single-key lookups pass one SqlParameter while FindBy passes its
        ''' whole array. Condition must only use placeholders that have a matching parameter.
        ''' </summary>
        Private Function Query(Condition As String, ParamArray Parameters As SqlParameter()) As List(Of CLS_UserInfo)
            Dim Sql As String = String.Format("SELECT {0} FROM CG_USUARIOS", SelectColumns)
            ' WHERE is added only for a non-empty condition, so an empty condition reads the whole
            ' table.
            If Condition <> String.Empty Then Sql &= " WHERE " & Condition
            Dim Result As New List(Of CLS_UserInfo)
            ' ORDER BY Id is what makes FirstOrNothing pick the lowest Id.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(Sql & " ORDER BY Id", ConnectionString, Parameters).Rows
                Dim Info As New CLS_UserInfo
                With Info
                    ' Id is read without a DBNull check. Other columns keep the entity's defaults
                    ' when they are null.
                    .Id = row(CLS_UserInfo.FieldName.Id)
                    ' Only the initials are trimmed; the other text columns are kept as stored.
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Initials)) Then .Initials = CStr(row(CLS_UserInfo.FieldName.Initials)).Trim()
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Name)) Then .Name = row(CLS_UserInfo.FieldName.Name)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Login)) Then .Login = row(CLS_UserInfo.FieldName.Login)
                    ' The password is decoded, so an entity passed back to Update is encoded again
                    ' and not encoded twice.
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Password)) Then .Password = Funciones.Decodifica_(row(CLS_UserInfo.FieldName.Password))
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.PositionId)) Then .PositionId = row(CLS_UserInfo.FieldName.PositionId)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Level)) Then .Level = row(CLS_UserInfo.FieldName.Level)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.InitialDay)) Then .InitialDay = row(CLS_UserInfo.FieldName.InitialDay)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.FinalDay)) Then .FinalDay = row(CLS_UserInfo.FieldName.FinalDay)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.InitialHour)) Then .InitialHour = row(CLS_UserInfo.FieldName.InitialHour)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.FinalHour)) Then .FinalHour = row(CLS_UserInfo.FieldName.FinalHour)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Days)) Then .Days = row(CLS_UserInfo.FieldName.Days)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Email)) Then .Email = row(CLS_UserInfo.FieldName.Email)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.Code)) Then .Code = row(CLS_UserInfo.FieldName.Code)
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.ChiefId)) Then .ChiefId = row(CLS_UserInfo.FieldName.ChiefId)
                    ' USAR_EMAIL is converted with CBool.
                    If Not IsDBNull(row(CLS_UserInfo.FieldName.UseEmail)) Then .UseMail = CBool(row(CLS_UserInfo.FieldName.UseEmail))
                End With
                Result.Add(Info)
            Next
            ' The result is an empty list when no rows match, never Nothing.
            Return Result
        End Function

        ''' <summary>
        ''' Returns Nothing for an empty list. Query never returns Nothing, so the Count check is
        ''' enough for its results.
        ''' </summary>
        Private Shared Function FirstOrNothing(List As List(Of CLS_UserInfo)) As CLS_UserInfo
            If List.Count > 0 Then Return List(0)
            Return Nothing
        End Function

    End Class
End Namespace

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Superusuarios (tabla CG_SUPERUSUARIOS de la base de datos de contraseñas), cada uno dado de
    ''' alta con la licencia del producto. La contraseña se guarda codificada con Funciones.Codifica_.
    ''' </summary>
    Public Class CLS_SuperUser
        Public Const TableName As String = "CG_SUPERUSUARIOS"

        ''' <summary>
        ''' Columns read by FindBy. The key column here is CVE_ENC, and TELEFONO is included.
        ''' LICENCIA is never selected, so this class writes the licence but never reads it back.
        ''' </summary>
        Private Const SelectColumns As String = "CVE_ENC, INICPW, NOMBREPW, LOGIN, PASET, PUESTO, NIVEL, DIAINI, DIAFIN, HORAINI, HORAFIN, DIAS, EMAIL, CODIGO, IDJEFE, USAR_EMAIL, TELEFONO"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString is filled only when the global configuration is loaded. Otherwise it
        ''' stays Nothing and must be set before any query.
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
        ''' The licence is written only by Insert. Update leaves LICENCIA untouched.
        ''' </summary>
        Public Function Insert(UserInfo As CLS_SuperUserInfo, License As String) As Integer
            Const Sql As String = "INSERT INTO CG_SUPERUSUARIOS (INICPW, NOMBREPW, LOGIN, PASET, PUESTO, NIVEL, DIAINI, DIAFIN, HORAINI, HORAFIN, DIAS, EMAIL, CODIGO, IDJEFE, USAR_EMAIL, TELEFONO, LICENCIA) " &
                "VALUES (@INICPW, @NOMBREPW, @LOGIN, @PASET, @PUESTO, @NIVEL, @DIAINI, @DIAFIN, @HORAINI, @HORAFIN, @DIAS, @EMAIL, @CODIGO, @IDJEFE, @USAR_EMAIL, @TELEFONO, @LICENCIA); " &
                "SELECT CAST(SCOPE_IDENTITY() AS INT)"
            ' UserParameters builds a new list on each call, so adding @LICENCIA here does not
            ' leak into Update's parameters.
            Dim Parameters As List(Of SqlParameter) = UserParameters(UserInfo)
            Parameters.Add(SqlParam("@LICENCIA", License))
            ' The batch ends with SELECT CAST(SCOPE_IDENTITY() AS INT), so ExecuteScalar returns
            ' the new CVE_ENC. That value is stored as UserInfo.Id.
            UserInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Parameters.ToArray()))
            Return UserInfo.Id
        End Function

        ''' <summary>
        ''' Matches the row whose CVE_ENC equals UserInfo.Id and returns the affected-row count from
        ''' ExecuteNonQuery, which is 0 when no superuser has that key.
        ''' </summary>
        Public Function Update(UserInfo As CLS_SuperUserInfo) As Integer
            Const Sql As String = "UPDATE CG_SUPERUSUARIOS SET INICPW = @INICPW, NOMBREPW = @NOMBREPW, LOGIN = @LOGIN, PASET = @PASET, PUESTO = @PUESTO, NIVEL = @NIVEL, " &
                "DIAINI = @DIAINI, DIAFIN = @DIAFIN, HORAINI = @HORAINI, HORAFIN = @HORAFIN, DIAS = @DIAS, EMAIL = @EMAIL, CODIGO = @CODIGO, IDJEFE = @IDJEFE, " &
                "USAR_EMAIL = @USAR_EMAIL, TELEFONO = @TELEFONO WHERE CVE_ENC = @CVE_ENC"
            ' Every Update rewrites PASET from UserInfo.Password. The entity must therefore carry
            ' the current password, as FindBy returns it, or the stored one is replaced.
            Dim Parameters As List(Of SqlParameter) = UserParameters(UserInfo)
            Parameters.Add(SqlParam("@CVE_ENC", UserInfo.Id))
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Shared by Insert and Update so that both write the same sixteen columns in the same way.
        ''' The password is encoded with Funciones.Codifica_ here and decoded with
        ''' Funciones.Decodifica_ in FindBy, so the entity always holds the decoded form; changing
        ''' one side means changing the other.
        ''' </summary>
        Private Shared Function UserParameters(UserInfo As CLS_SuperUserInfo) As List(Of SqlParameter)
            With UserInfo
                Return New List(Of SqlParameter) From {
                    SqlParam("@INICPW", .Initials), SqlParam("@NOMBREPW", .Name), SqlParam("@LOGIN", .Login),
                    SqlParam("@PASET", Funciones.Codifica_(.Password)), SqlParam("@PUESTO", .PositionId), SqlParam("@NIVEL", .Level),
                    SqlParam("@DIAINI", .InitialDay), SqlParam("@DIAFIN", .FinalDay), SqlParam("@HORAINI", .InitialHour), SqlParam("@HORAFIN", .FinalHour),
                    SqlParam("@DIAS", .Days), SqlParam("@EMAIL", .Email), SqlParam("@CODIGO", .Code), SqlParam("@IDJEFE", .ChiefId),
                    SqlParam("@USAR_EMAIL", .UseMail), SqlParam("@TELEFONO", .Telefono)}
            End With
        End Function

        ''' <summary>
        ''' Filtra por los datos capturados del ejemplo: Id mayor que 0, iniciales, login y correo no
        ''' vacíos.
        ''' </summary>
        Public Function FindBy(UserInfo As CLS_SuperUserInfo) As List(Of CLS_SuperUserInfo)
            ' Conditions and parameters are added in pairs, one placeholder per value.
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            ' A Nothing example adds no filters, so FindBy returns every superuser.
            If UserInfo IsNot Nothing Then
                With UserInfo
                    ' Only an Id above 0 and non-empty initials, login or email take part, each as
                    ' an exact match. For example, Id 0 and Login "admin" give "WHERE LOGIN =
                    ' @LOGIN".
                    If .Id > 0 Then Conditions.Add("CVE_ENC = @CVE_ENC") : Parameters.Add(SqlParam("@CVE_ENC", .Id))
                    If Not String.IsNullOrEmpty(.Initials) Then Conditions.Add("INICPW = @INICPW") : Parameters.Add(SqlParam("@INICPW", .Initials))
                    If Not String.IsNullOrEmpty(.Login) Then Conditions.Add("LOGIN = @LOGIN") : Parameters.Add(SqlParam("@LOGIN", .Login))
                    If Not String.IsNullOrEmpty(.Email) Then Conditions.Add("EMAIL = @EMAIL") : Parameters.Add(SqlParam("@EMAIL", .Email))
                End With
            End If
            Dim Sql As String = String.Format("SELECT {0} FROM CG_SUPERUSUARIOS", SelectColumns)
            ' WHERE is appended only when there is at least one condition, since an empty join
            ' would leave a bare WHERE.
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)

            Dim Result As New List(Of CLS_SuperUserInfo)
            ' ORDER BY is added after the optional WHERE, so results come in key order with or
            ' without filters.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(Sql & " ORDER BY CVE_ENC", ConnectionString, Parameters.ToArray()).Rows
                Dim Info As New CLS_SuperUserInfo
                With Info
                    ' Id is read without a DBNull check. The other columns keep the entity's
                    ' defaults when they are null.
                    .Id = row(CLS_SuperUserInfo.FieldName.Id)
                    ' Only the initials are trimmed; name, login and the other text columns are
                    ' kept as stored.
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Initials)) Then .Initials = CStr(row(CLS_SuperUserInfo.FieldName.Initials)).Trim()
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Name)) Then .Name = row(CLS_SuperUserInfo.FieldName.Name)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Login)) Then .Login = row(CLS_SuperUserInfo.FieldName.Login)
                    ' The stored password is decoded, so callers and a later Update work with the
                    ' decoded text.
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Password)) Then .Password = Funciones.Decodifica_(row(CLS_SuperUserInfo.FieldName.Password))
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.PositionId)) Then .PositionId = row(CLS_SuperUserInfo.FieldName.PositionId)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Level)) Then .Level = row(CLS_SuperUserInfo.FieldName.Level)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.InitialDay)) Then .InitialDay = row(CLS_SuperUserInfo.FieldName.InitialDay)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.FinalDay)) Then .FinalDay = row(CLS_SuperUserInfo.FieldName.FinalDay)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.InitialHour)) Then .InitialHour = row(CLS_SuperUserInfo.FieldName.InitialHour)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.FinalHour)) Then .FinalHour = row(CLS_SuperUserInfo.FieldName.FinalHour)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Days)) Then .Days = row(CLS_SuperUserInfo.FieldName.Days)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Email)) Then .Email = row(CLS_SuperUserInfo.FieldName.Email)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Code)) Then .Code = row(CLS_SuperUserInfo.FieldName.Code)
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.ChiefId)) Then .ChiefId = row(CLS_SuperUserInfo.FieldName.ChiefId)
                    ' USAR_EMAIL is converted with CBool.
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.UseEmail)) Then .UseMail = CBool(row(CLS_SuperUserInfo.FieldName.UseEmail))
                    If Not IsDBNull(row(CLS_SuperUserInfo.FieldName.Telefono)) Then .Telefono = row(CLS_SuperUserInfo.FieldName.Telefono)
                End With
                Result.Add(Info)
            Next
            ' The result is an empty list when nothing matches.
            Return Result
        End Function

    End Class
End Namespace

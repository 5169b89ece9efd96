Imports System.Data.SqlClient
Imports System.Text
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' A user of the password database: table USUARIO (IDUSUARIO, CVEUSU, NOMBRE, LOGIN, PASS, EMAIL,
''' CVEPTO, NIVELUS, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN, CVECIA, cveJefe, useEmail, groupId,
''' GroupCode, PositionCode) with group memberships in GruposUsuarios and permissions in
''' PERMISOS_USUARIO. PASS holds the password encoded with Funciones.Codifica_; Password is the
''' plain text. Products derive from this class and override Insert, Update and Delete.
''' </summary>
<Serializable()>
Public Class CLS_USUARIO

    Protected m_ID As Integer
    Protected m_INICIALES As String = String.Empty
    Protected m_NOMBRE As String = String.Empty
    Protected m_LOGIN As String = String.Empty
    Protected m_PASS As String = String.Empty
    Protected m_EMAIL As String = String.Empty
    Protected m_CODIGO As String = String.Empty
    Protected m_PUESTO As Integer
    Protected m_IdJefe As Integer
    Protected m_NIVEL As Integer = 99
    Protected m_DIAINI As Integer = 1
    Protected m_DIAFIN As Integer = 31
    Protected m_DIAS As String = String.Empty
    Protected m_HORAINI As Date
    Protected m_HORAFIN As Date
    Protected m_UseEmail As Integer
    Protected m_GroupId As Integer = 1
    Protected m_GroupCode As String = String.Empty
    Protected m_PositionCode As String = String.Empty
    Protected m_LUNES, m_MARTES, m_MIERCOLES, m_JUEVES, m_VIERNES, m_SABADO, m_DOMINGO As Boolean
    Protected m_PERMISOS As New CLS_PERMISOS

#Region "Properties"

    Public Property ID As Integer
        Get
            Return m_ID
        End Get
        Set(value As Integer)
            m_ID = value
        End Set
    End Property

    Public Property Iniciales As String
        Get
            Return m_INICIALES
        End Get
        Set(value As String)
            m_INICIALES = value
        End Set
    End Property

    Public Property Nombre As String
        Get
            Return m_NOMBRE
        End Get
        Set(value As String)
            m_NOMBRE = value
        End Set
    End Property

    Public Property Login As String
        Get
            Return m_LOGIN
        End Get
        Set(value As String)
            m_LOGIN = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return m_PASS
        End Get
        Set(value As String)
            m_PASS = value
        End Set
    End Property

    ''' <summary>
    ''' Access level; 1 is the administrator.
    ''' </summary>
    Public Property Nivel As Integer
        Get
            Return m_NIVEL
        End Get
        Set(value As Integer)
            m_NIVEL = value
        End Set
    End Property

    ''' <summary>
    ''' Id of the user's position (USUARIO.CVEPTO).
    ''' </summary>
    Public Property Puesto As Integer
        Get
            Return m_PUESTO
        End Get
        Set(value As Integer)
            m_PUESTO = value
        End Set
    End Property

    Public Property GroupId As Integer
        Get
            Return m_GroupId
        End Get
        Set(value As Integer)
            m_GroupId = value
        End Set
    End Property

    Public ReadOnly Property GroupCode As String
        Get
            Return m_GroupCode
        End Get
    End Property

    Public ReadOnly Property PositionCode As String
        Get
            Return m_PositionCode
        End Get
    End Property

    ''' <summary>
    ''' Id of the user's current session.
    ''' </summary>
    Public Property IniSesion As String = String.Empty

    ''' <summary>
    ''' The groups the user belongs to, read from the open project's password database on each
    ''' call.
    ''' </summary>
    Public ReadOnly Property GroupsInfo As List(Of CLS_GROUP)
        Get
            Return CLS_GROUP.GroupsByUserId(m_ID)
        End Get
    End Property

#End Region

#Region "Insert Update Delete"

    Private Function UserParameters() As List(Of SqlParameter)
        Return New List(Of SqlParameter) From {
            New SqlParameter("@CVEUSU", m_INICIALES), New SqlParameter("@NOMBRE", m_NOMBRE), New SqlParameter("@LOGIN", m_LOGIN),
            New SqlParameter("@PASS", Funciones.Codifica_(m_PASS)), New SqlParameter("@EMAIL", m_EMAIL), New SqlParameter("@CVEPTO", m_PUESTO),
            New SqlParameter("@NIVELUS", m_NIVEL), New SqlParameter("@DIAINI", m_DIAINI), New SqlParameter("@DIAFIN", m_DIAFIN),
            New SqlParameter("@DIAS", m_DIAS), New SqlParameter("@HORAINI", m_HORAINI.ToString("HH:mm:ss")), New SqlParameter("@HORAFIN", m_HORAFIN.ToString("HH:mm:ss")),
            New SqlParameter("@CVECIA", m_CODIGO), New SqlParameter("@cveJefe", m_IdJefe), New SqlParameter("@useEmail", m_UseEmail)}
    End Function

    Private Const InsertSql As String = "INSERT INTO USUARIO (CVEUSU, NOMBRE, LOGIN, PASS, EMAIL, CVEPTO, NIVELUS, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN, CVECIA, cveJefe, useEmail) " &
                                        "VALUES (@CVEUSU, @NOMBRE, @LOGIN, @PASS, @EMAIL, @CVEPTO, @NIVELUS, @DIAINI, @DIAFIN, @DIAS, @HORAINI, @HORAFIN, @CVECIA, @cveJefe, @useEmail) " &
                                        "SELECT SCOPE_IDENTITY()"

    ''' <summary>
    ''' Replaces the user's group membership with GroupId, recording the signed-in user as the
    ''' one who assigned it.
    ''' </summary>
    Private Shared Sub SetGroup(ByVal UserId As Integer, ByVal GroupId As Integer, ByVal ConnectionString As String)
        SqlHelper.ExecuteNonQuery("DELETE FROM GruposUsuarios WHERE IdUsuario = @IdUsuario " &
                                  "INSERT INTO GruposUsuarios (IdGrupo, IdUsuario, IdUsuarioA) VALUES (@IdGrupo, @IdUsuario, @IdUsuarioA)", ConnectionString,
                                  New SqlParameter("@IdGrupo", GroupId), New SqlParameter("@IdUsuario", UserId),
                                  New SqlParameter("@IdUsuarioA", If([GLOBAL].gUsuario Is Nothing, 0, [GLOBAL].gUsuario.ID)))
    End Sub

    ''' <summary>
    ''' Adds the user, its group and its permissions to the open project's password database and
    ''' returns the new id.
    ''' </summary>
    Public Overridable Function Insert() As Integer
        Dim connection As String = [GLOBAL].CONFIG.PassConnectionString
        Dim result = SqlHelper.ExecuteScalar(InsertSql, connection, UserParameters().ToArray())
        m_ID = If(result Is Nothing OrElse result Is DBNull.Value, 0, Convert.ToInt32(result))
        If m_ID > 0 Then
            SetGroup(m_ID, m_GroupId, connection)
            m_PERMISOS.SavePermisos(m_ID, connection)
        End If
        Return m_ID
    End Function

    ''' <summary>
    ''' Rewrites the user with this ID, its group and its permissions; returns the rows changed.
    ''' </summary>
    Public Overridable Function Update() As Integer
        Dim connection As String = [GLOBAL].CONFIG.PassConnectionString
        Dim parameters = UserParameters()
        parameters.Add(New SqlParameter("@IDUSUARIO", m_ID))
        Dim result As Integer = SqlHelper.ExecuteNonQuery("UPDATE USUARIO SET CVEUSU = @CVEUSU, NOMBRE = @NOMBRE, LOGIN = @LOGIN, PASS = @PASS, EMAIL = @EMAIL, CVEPTO = @CVEPTO, " &
                                                          "NIVELUS = @NIVELUS, DIAINI = @DIAINI, DIAFIN = @DIAFIN, DIAS = @DIAS, HORAINI = @HORAINI, HORAFIN = @HORAFIN, " &
                                                          "CVECIA = @CVECIA, cveJefe = @cveJefe, useEmail = @useEmail WHERE IDUSUARIO = @IDUSUARIO",
                                                          connection, parameters.ToArray())
        If result > 0 Then
            SetGroup(m_ID, m_GroupId, connection)
            m_PERMISOS.SavePermisos(m_ID, connection)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Removes the user with this ID, its memberships and its permissions; returns the rows
    ''' removed from USUARIO.
    ''' </summary>
    Public Overridable Function Delete() As Integer
        Dim connection As String = [GLOBAL].CONFIG.PassConnectionString
        Dim result As Integer = SqlHelper.ExecuteNonQuery("DELETE FROM GruposUsuarios WHERE IdUsuario = @IDUSUARIO " &
                                                          "DELETE FROM PERMISOS_USUARIO WHERE ID_USUA = @IDUSUARIO " &
                                                          "DELETE FROM USUARIO WHERE IDUSUARIO = @IDUSUARIO",
                                                          connection, New SqlParameter("@IDUSUARIO", m_ID))
        Return result
    End Function

#End Region

#Region "Look-ups"

    ''' <summary>
    ''' Fills a user from a USUARIO row, as stored; null columns keep the defaults, and the
    ''' weekday flags follow DIAS.
    ''' </summary>
    Private Shared Function FromUsuarioRow(ByVal Row As DataRow) As CLS_USUARIO
        Dim user As New CLS_USUARIO
        With user
            If CLS_GROUP.HasValue(Row, "IDUSUARIO") Then .m_ID = Convert.ToInt32(Row("IDUSUARIO"))
            If CLS_GROUP.HasValue(Row, "CVEUSU") Then .m_INICIALES = Row("CVEUSU").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "NOMBRE") Then .m_NOMBRE = Row("NOMBRE").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "LOGIN") Then .m_LOGIN = Row("LOGIN").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "PASS") Then .m_PASS = Funciones.Decodifica_(Row("PASS").ToString())
            If CLS_GROUP.HasValue(Row, "EMAIL") Then .m_EMAIL = Row("EMAIL").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "CVECIA") Then .m_CODIGO = Row("CVECIA").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "CVEPTO") Then .m_PUESTO = Convert.ToInt32(Row("CVEPTO"))
            If CLS_GROUP.HasValue(Row, "cveJefe") Then .m_IdJefe = Convert.ToInt32(Row("cveJefe"))
            If CLS_GROUP.HasValue(Row, "NIVELUS") Then .m_NIVEL = Convert.ToInt32(Row("NIVELUS"))
            If CLS_GROUP.HasValue(Row, "DIAINI") Then .m_DIAINI = Convert.ToInt32(Row("DIAINI"))
            If CLS_GROUP.HasValue(Row, "DIAFIN") Then .m_DIAFIN = Convert.ToInt32(Row("DIAFIN"))
            If CLS_GROUP.HasValue(Row, "HORAINI") Then .m_HORAINI = CDate(Row("HORAINI").ToString())
            If CLS_GROUP.HasValue(Row, "HORAFIN") Then .m_HORAFIN = CDate(Row("HORAFIN").ToString())
            If CLS_GROUP.HasValue(Row, "DIAS") Then .m_DIAS = Row("DIAS").ToString()
            If CLS_GROUP.HasValue(Row, "useEmail") AndAlso Row("useEmail").ToString().Trim().Length > 0 Then .m_UseEmail = Convert.ToInt32(Row("useEmail"))
            If CLS_GROUP.HasValue(Row, "groupId") Then .m_GroupId = Convert.ToInt32(Row("groupId"))
            If CLS_GROUP.HasValue(Row, "GroupCode") Then .m_GroupCode = Row("GroupCode").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "PositionCode") Then .m_PositionCode = Row("PositionCode").ToString().Trim()
            .m_LUNES = Mid(.m_DIAS, 1, 1).Trim() <> String.Empty
            .m_MARTES = Mid(.m_DIAS, 2, 1).Trim() <> String.Empty
            .m_MIERCOLES = Mid(.m_DIAS, 3, 1).Trim() <> String.Empty
            .m_JUEVES = Mid(.m_DIAS, 4, 1).Trim() <> String.Empty
            .m_VIERNES = Mid(.m_DIAS, 5, 1).Trim() <> String.Empty
            .m_SABADO = Mid(.m_DIAS, 6, 1).Trim() <> String.Empty
            .m_DOMINGO = Mid(.m_DIAS, 7, 1).Trim() <> String.Empty
        End With
        Return user
    End Function

    ''' <summary>
    ''' The first user matching the condition in the open project's password database, with its
    ''' permissions for the configured system, or Nothing.
    ''' </summary>
    Private Shared Function Find(ByVal Condition As String, ByVal ParamArray Parameters As SqlParameter()) As CLS_USUARIO
        Dim table = SqlHelper.ExecuteDatatable("SELECT TOP 1 * FROM USUARIO " & Condition, [GLOBAL].CONFIG.PassConnectionString, Parameters)
        If table.Rows.Count = 0 Then Return Nothing
        Dim user = FromUsuarioRow(table.Rows(0))
        Dim systemId As Integer = CLS_SISTEMA.GetSistemaId([GLOBAL].CONFIG.CLAVE_SISTEMA, [GLOBAL].CONFIG.PassConnectionString)
        If systemId > 0 Then user.m_PERMISOS = CLS_PERMISOS.GetPermisosByUserAndSystem_(systemId, user.m_ID)
        Return user
    End Function

    Public Shared Function GetUsuaurioByLogin_(ByVal Login As String) As CLS_USUARIO
        Return Find("WHERE LOGIN = @LOGIN", New SqlParameter("@LOGIN", If(Login, String.Empty)))
    End Function

    Public Shared Function GetUsuaurioByIniciales_(ByVal Iniciales As String) As CLS_USUARIO
        Return Find("WHERE CVEUSU = @CVEUSU", New SqlParameter("@CVEUSU", If(Iniciales, String.Empty)))
    End Function

    ''' <summary>
    ''' The user with the lowest id, or Nothing when there are none.
    ''' </summary>
    Public Shared Function GetFirstUser() As CLS_USUARIO
        Return Find("ORDER BY IDUSUARIO")
    End Function

    ''' <summary>
    ''' True when a user with that login exists in the database and its stored password decodes
    ''' to Password (compared exactly).
    ''' </summary>
    Public Shared Function ExistUsuario_(ByVal Login As String, ByVal Password As String, ByVal ConnectionString As String) As Boolean
        Dim table = SqlHelper.ExecuteDatatable("SELECT PASS FROM USUARIO WHERE LOGIN = @LOGIN", ConnectionString, New SqlParameter("@LOGIN", If(Login, String.Empty)))
        For Each row As DataRow In table.Rows
            If Not IsDBNull(row("PASS")) AndAlso String.Equals(Funciones.Decodifica_(row("PASS").ToString()), If(Password, String.Empty)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Every user of a project's password database, for the import into DbMinetra: IDDBMINETRA
    ''' (the user's id), INICIALES, LOGIN, USERNAME, PASSWORD (as stored), EMAIL, IDGROUP,
    ''' CVEPUESTO (the position's id) and the schedule columns.
    ''' </summary>
    Public Shared Function GetAllUsuario_(ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT U.IDUSUARIO AS IDDBMINETRA, U.CVEUSU AS INICIALES, U.LOGIN, U.NOMBRE AS USERNAME, U.PASS AS PASSWORD, U.EMAIL, " &
                                          "(SELECT MIN(GU.IdGrupo) FROM GruposUsuarios GU WHERE GU.IdUsuario = U.IDUSUARIO) AS IDGROUP, U.CVEPTO AS CVEPUESTO, " &
                                          "U.NIVELUS, U.DIAINI, U.DIAFIN, U.DIAS, U.HORAINI, U.HORAFIN, U.useEmail " &
                                          "FROM USUARIO U ORDER BY U.IDUSUARIO", ConnectionString)
    End Function

    ''' <summary>
    ''' Every user already in DbMinetra: ID, LOGIN, USERNAME, INICIALES and the licence serial
    ''' (CVECIA) of the project it came from.
    ''' </summary>
    Public Shared Function GetAllUsuarioDbMinetra(ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT IDUSUARIO AS ID, LOGIN, NOMBRE AS USERNAME, CVEUSU AS INICIALES, CVECIA FROM USUARIO ORDER BY IDUSUARIO", ConnectionString)
    End Function

    ''' <summary>
    ''' A user from a row shaped like GetAllUsuario_'s (PASSWORD is decoded); missing or null
    ''' columns keep the defaults.
    ''' </summary>
    Public Shared Function GetEntityObject(ByVal Row As DataRow) As CLS_USUARIO
        Dim user As New CLS_USUARIO
        If Row Is Nothing Then Return user
        With user
            If CLS_GROUP.HasValue(Row, "IDDBMINETRA") Then .m_ID = Convert.ToInt32(Row("IDDBMINETRA"))
            If CLS_GROUP.HasValue(Row, "INICIALES") Then .m_INICIALES = Row("INICIALES").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "LOGIN") Then .m_LOGIN = Row("LOGIN").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "USERNAME") Then .m_NOMBRE = Row("USERNAME").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "PASSWORD") Then .m_PASS = Funciones.Decodifica_(Row("PASSWORD").ToString())
            If CLS_GROUP.HasValue(Row, "EMAIL") Then .m_EMAIL = Row("EMAIL").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "IDGROUP") Then .m_GroupId = Convert.ToInt32(Row("IDGROUP"))
            If CLS_GROUP.HasValue(Row, "CVEPUESTO") Then .m_PUESTO = Convert.ToInt32(Row("CVEPUESTO"))
            If CLS_GROUP.HasValue(Row, "NIVELUS") Then .m_NIVEL = Convert.ToInt32(Row("NIVELUS"))
            If CLS_GROUP.HasValue(Row, "DIAINI") Then .m_DIAINI = Convert.ToInt32(Row("DIAINI"))
            If CLS_GROUP.HasValue(Row, "DIAFIN") Then .m_DIAFIN = Convert.ToInt32(Row("DIAFIN"))
            If CLS_GROUP.HasValue(Row, "DIAS") Then .m_DIAS = Row("DIAS").ToString()
            If CLS_GROUP.HasValue(Row, "HORAINI") Then .m_HORAINI = CDate(Row("HORAINI").ToString())
            If CLS_GROUP.HasValue(Row, "HORAFIN") Then .m_HORAFIN = CDate(Row("HORAFIN").ToString())
            If CLS_GROUP.HasValue(Row, "useEmail") AndAlso Row("useEmail").ToString().Trim().Length > 0 Then .m_UseEmail = Convert.ToInt32(Row("useEmail"))
        End With
        Return user
    End Function

    ''' <summary>
    ''' Adds the user to DbMinetra as one of the licence's users, with the name, initials and
    ''' stored password of its relation row, and puts it in GroupId. Returns the new id.
    ''' </summary>
    Public Function ImportToDbMinetra(ByVal Relation As DataRow, ByVal LicenseSerial As String) As Integer
        Dim connection As String = [GLOBAL].CONFIG_CORP.DbMinetraConnectionString
        Dim parameters = UserParameters()
        For Each parameter In parameters
            Select Case parameter.ParameterName
                Case "@NOMBRE" : parameter.Value = Relation("NAME").ToString().Trim()
                Case "@CVEUSU" : parameter.Value = Relation("INICIALES").ToString().Trim()
                Case "@PASS" : parameter.Value = Relation("PASSWORD").ToString()
                Case "@CVECIA" : parameter.Value = If(LicenseSerial, String.Empty)
            End Select
        Next
        Dim result = SqlHelper.ExecuteScalar(InsertSql, connection, parameters.ToArray())
        Dim newId As Integer = If(result Is Nothing OrElse result Is DBNull.Value, 0, Convert.ToInt32(result))
        If newId > 0 Then SetGroup(newId, m_GroupId, connection)
        Return newId
    End Function

    ''' <summary>
    ''' The user and everyone who reports to it, directly or through others (USUARIO.cveJefe), as
    ''' a quoted, comma-separated list of the chosen column for use in SQL IN (...).
    ''' </summary>
    Private Shared Function WithSubordinates(ByVal User As CLS_USUARIO, ByVal Column As String) As String
        If User Is Nothing Then Return String.Empty
        Dim table = SqlHelper.ExecuteDatatable("SELECT IDUSUARIO, CVEUSU, LOGIN, cveJefe FROM USUARIO", [GLOBAL].CONFIG.PassConnectionString)
        Return QuotedList(SubordinateRows(table, User.ID).Select(Function(row) row(Column).ToString().Trim()))
    End Function

    ''' <summary>
    ''' The row of UserId and, breadth first, the rows whose cveJefe leads up to it; each row once,
    ''' so a loop in the chain of bosses ends.
    ''' </summary>
    Friend Shared Function SubordinateRows(ByVal Users As DataTable, ByVal UserId As Integer) As List(Of DataRow)
        Dim result As New List(Of DataRow)
        Dim seen As New HashSet(Of Integer)
        Dim pending As New Queue(Of Integer)
        pending.Enqueue(UserId)
        seen.Add(UserId)
        While pending.Count > 0
            Dim boss As Integer = pending.Dequeue()
            For Each row As DataRow In Users.Rows
                Dim id As Integer = Convert.ToInt32(row("IDUSUARIO"))
                If id = boss AndAlso Not result.Contains(row) Then result.Add(row)
                If Not IsDBNull(row("cveJefe")) AndAlso Convert.ToInt32(row("cveJefe")) = boss AndAlso seen.Add(id) Then pending.Enqueue(id)
            Next
        End While
        Return result
    End Function

    Friend Shared Function QuotedList(ByVal Values As IEnumerable(Of String)) As String
        Return String.Join(",", Values.Select(Function(value) "'" & value.Replace("'", "''") & "'"))
    End Function

    Public Function GetInicialesYSusSubordinados(ByVal User As CLS_USUARIO) As String
        Return WithSubordinates(User, "CVEUSU")
    End Function

    Public Function GetLoginYSusSubordinados(ByVal User As CLS_USUARIO) As String
        Return WithSubordinates(User, "LOGIN")
    End Function

#End Region

End Class
End Namespace

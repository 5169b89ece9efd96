Imports System.Text
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' Holds one user's, position's or group's permission flags for a single system as a 101-slot
''' Boolean array, indexed by permission ID, and moves those flags to and from the permission
''' tables. The writers first delete the stored rows for the owner and system, then insert one row
''' per set flag. The shared loaders run a query, create a fresh instance and turn each returned
''' ID_PERM or PERMISO_ID into a flag. They also record the system ID in Sistema, which
''' SaveMenuOptionPermission later reads back as a number. GetGlobalPermissions picks between
''' system-wide and menu-option flags, depending on whether the user's groups define rows for the
''' option key.
''' </summary>
<Serializable()> _
Public Class CLS_PERMISOS

    ''' <summary>
    ''' An upper bound of 100 gives 101 slots, indexes 0 to 100. The Save methods only walk 0 to 99,
    ''' so slot 100 can be set in memory but is never written.
    ''' </summary>
    Private _PERMIT(100) As Boolean

#Region " Propiedades "

    ''' <summary>
    ''' Default property, so Me(i) and perms(i) read and write the array directly. Any index below 0
    ''' or above 100 throws IndexOutOfRangeException, including IDs read from the database by the
    ''' loaders.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As Boolean
        Get
            Return _PERMIT(Index)
        End Get
        Set(ByVal value As Boolean)
            _PERMIT(Index) = value
        End Set
    End Property

    Private _SISTEMA As String
    ''' <summary>
    ''' The loaders fill this with the numeric system ID turned into text, for example 12 becomes
    ''' "12". The writers embed it as a quoted literal in NM_SIST, and SaveMenuOptionPermission
    ''' needs it to convert with CInt.
    ''' </summary>
    Public Property Sistema() As String
        Get
            Return _SISTEMA
        End Get
        Set(ByVal value As String)
            _SISTEMA = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by the loaders that look up a system by its code; 0 or less means the code was not
    ''' found. Copy does not carry it over.
    ''' </summary>
    Private _IDSIST As Integer

#End Region

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' literal, for example O'Neil
    ''' becomes O''Neil. Every text value placed in the SQL below passes through here, but integers
    ''' are appended directly.
    ''' </summary>
    Private Shared Function SqlValue(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' Overwrites Sistema before delegating, so the instance keeps the new system after the call.
    ''' </summary>
    Public Function Save(ByVal UserID As Integer, ByVal cSistema As String) As Integer
        _SISTEMA = cSistema
        Return Save(UserID)
    End Function

    ''' <summary>
    ''' Replaces the user's stored flags for the current Sistema: one DELETE, then one INSERT for
    ''' each set index from 0 to 99. The result is the row count of the last statement run, so with
    ''' flags 1 and 4 set it is the count from the insert for 4, and with no flags it is the delete
    ''' count. Each statement runs on its own, so an error part way keeps the rows already changed,
    ''' shows a message and returns 0.
    ''' </summary>
    Public Function Save(ByVal UserID As Integer) As Integer
        Try
            Dim Result As Integer = SqlHelper.ExecuteNonQuery("DELETE FROM PERMISOS_USUARIO WHERE NM_SIST = '" & SqlValue(Me.Sistema) & "' AND ID_USUA = " & UserID.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
            Dim i As Integer = 0

            For i = 0 To 99
                If Me(i) = True Then
                    Result = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST,ID_PERM) VALUES(" & UserID.ToString() & ", '" & SqlValue(Me.Sistema) & "'," & i.ToString() & ")", [GLOBAL].CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return Result
        Catch ex As Exception
            MessageBox.Show("Error al guardar permiso:" & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Removes the user's rows for every system, not only Sistema. On an error a message is shown
    ''' and the function falls through to the Integer default, 0.
    ''' </summary>
    Public Function DeleteByUser(ByVal UserId As Integer) As Integer
        Try
            Return SqlHelper.ExecuteNonQuery("DELETE PERMISOS_USUARIO WHERE ID_USUA = " & UserId.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
        Catch ex As Exception
            MessageBox.Show("Error en DeleteByUser: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same delete-then-insert pattern as Save, applied to PERMISOS_PUESTO and keyed by position ID
    ''' and Sistema.
    ''' </summary>
    Public Function SetPermisosPuesto_(ByVal PuestoID As Integer) As Integer
        Try
            Dim Result As Integer = SqlHelper.ExecuteNonQuery("DELETE FROM PERMISOS_PUESTO WHERE NM_SIST = '" & SqlValue(Me.Sistema) & "' AND ID_PUES = " & PuestoID.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
            Dim i As Integer = 0

            For i = 0 To 99
                If Me(i) = True Then
                    Result = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_PUESTO (ID_PUES, NM_SIST,ID_PERM) VALUES(" & PuestoID.ToString() & ", '" & SqlValue(Me.Sistema) & "'," & i.ToString() & ")", [GLOBAL].CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return Result
        Catch ex As Exception
            MessageBox.Show("Error al guardar permiso:" & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same delete-then-insert pattern as Save, applied to PERMISOS_GRUPOS and keyed by group ID
    ''' and Sistema.
    ''' </summary>
    Public Function SetPermGroup_(ByVal GroupID As Integer) As Integer
        Try
            Dim Result As Integer = SqlHelper.ExecuteNonQuery("DELETE FROM PERMISOS_GRUPOS WHERE NM_SIST = '" & SqlValue(Me.Sistema) & "' AND ID_GRUP = " & GroupID.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
            Dim i As Integer = 0

            For i = 0 To 99
                If Me(i) = True Then
                    Result = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_GRUPOS (ID_GRUP, NM_SIST,ID_PERM) VALUES(" & GroupID.ToString() & ", '" & SqlValue(Me.Sistema) & "'," & i.ToString() & ")", [GLOBAL].CONFIG.CONN_STRING_PASS)
                End If
            Next
            Return Result
        Catch ex As Exception
            MessageBox.Show("Error al guardar permiso:" & ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Makes a new instance with the same Sistema and all 101 flags, indexes 0 to 100. Returns
    ''' Nothing if the copy fails.
    ''' </summary>
    Public Function Copy() As CLS_PERMISOS
        Dim Result As CLS_PERMISOS = Nothing
        Try
            Dim temp As New CLS_PERMISOS
            temp.Sistema = Sistema
            For i As Integer = 0 To 100
                temp(i) = Me(i)
            Next
            Result = temp
        Catch ex As Exception
            MessageBox.Show("Error al Clonar los Permisos: " & ex.Message)
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Identical to Save except that the caller supplies the connection string instead of the
    ''' global one.
    ''' </summary>
    Public Function SavePermisos(ByVal UserID As Integer, ByVal ConexionStringsP As String) As Integer
        Try
            Dim Result As Integer = SqlHelper.ExecuteNonQuery("DELETE FROM PERMISOS_USUARIO WHERE NM_SIST = '" & SqlValue(Me.Sistema) & "' AND ID_USUA = " & UserID.ToString(), ConexionStringsP)
            Dim i As Integer = 0

            For i = 0 To 99
                If Me(i) = True Then
                    Result = SqlHelper.ExecuteNonQuery("INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST,ID_PERM) VALUES(" & UserID.ToString() & ", '" & SqlValue(Me.Sistema) & "'," & i.ToString() & ")", ConexionStringsP)
                End If
            Next
            Return Result
        Catch ex As Exception
            MessageBox.Show("Error al guardar permiso:" & ex.Message)
            Return 0
        End Try
    End Function

#Region " Shared Methods "

    ''' <summary>
    ''' Wraps the indexer so an out-of-range ID yields False instead of throwing. For example,
    ''' HasPermission(250) returns False.
    ''' </summary>
    Public Function HasPermission(ByVal Permission As Integer) As Boolean
        HasPermission = False
        Try
            HasPermission = Me(Permission)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rewrites one group's flags for a menu option as a single batch and returns its affected-row
    ''' count. Sistema must hold a numeric system ID, because CInt converts it to look up the system
    ''' key. A blank key returns 0 without touching the database.
    ''' </summary>
    Public Function SaveMenuOptionPermission(ByVal OptionKey As String, ByVal GroupCode As String) As Integer
        Try
            Dim SistemaClave As String = CLS_SISTEMA.GetClaveSistema(CInt(Me.Sistema))
            If String.IsNullOrWhiteSpace(SistemaClave) Then
                Return 0
            End If
            Dim sb As New StringBuilder
            ' With XACT_ABORT ON, a failing statement aborts and rolls back the whole transaction,
            ' so the two deletes and the insert succeed or fail together.
            sb.AppendLine("SET XACT_ABORT ON;")
            sb.AppendLine("BEGIN TRANSACTION;")
            ' Clears this group's rows for the option in every system, since NM_SIST is not part
            ' of the filter.
            sb.AppendFormat("DELETE FROM PERMISOS_GRUPOS_MENU_OPCIONES WHERE GROUP_CODE = '{0}' AND OPTION_KEY = '{1}'{2}", SqlValue(GroupCode), SqlValue(OptionKey), Environment.NewLine)
            ' Placeholders are out of order: {0} is the group code, {1} the system key, {2} a
            ' newline and {3} the option key. Per-user rows for this system and option are deleted
            ' unless their USER_CODE appears in the subquery's GROUP_CODE list.
            sb.AppendFormat("DELETE FROM PERMISOS_MENU_OPCIONES_USUARIO WHERE CLAVE_SISTEMA = '{1}' AND OPTION_KEY = '{3}' AND USER_CODE NOT IN (SELECT PERMISOS_GRUPOS.GROUP_CODE FROM SISTEMA INNER JOIN PERMISOS_GRUPOS ON SISTEMA.ID_SIST = PERMISOS_GRUPOS.ID_SIST INNER JOIN GRUPO ON PERMISOS_GRUPOS.ID_GRUP = GRUPO.ID_GRUP WHERE CLAVE_SISTEMA = '{1}' AND GRUPO.GROUP_CODE = '{0}'){2}", SqlValue(GroupCode), SqlValue(SistemaClave), Environment.NewLine, SqlValue(OptionKey))
            ' Only {2}, the newline, appears in the format, so the two other arguments are
            ' ignored. The row tuples are appended below.
            sb.AppendFormat("INSERT INTO PERMISOS_GRUPOS_MENU_OPCIONES (GROUP_CODE, NM_SIST, OPTION_KEY, ID_PERM){2}", SqlValue(OptionKey), SqlValue(GroupCode), Environment.NewLine)
            Dim sbValues As New StringBuilder
            ' Builds one tuple per set flag, with a comma and newline before each tuple after the
            ' first. For example, with group G, system "3", option OPT and flags 2 and 5, it gives
            ' ('G', '3', 'OPT', 2), then ('G', '3', 'OPT', 5).
            For i As Integer = 0 To 99
                If Me(i) = True Then
                    If Not String.IsNullOrWhiteSpace(sbValues.ToString()) Then
                        sbValues.AppendFormat(",{0}", Environment.NewLine)
                    End If
                    sbValues.AppendFormat("('{0}', '{1}', '{2}', {3})", SqlValue(GroupCode), SqlValue(Me.Sistema), SqlValue(OptionKey), i.ToString())
                End If
            Next
            If Not String.IsNullOrWhiteSpace(sbValues.ToString()) Then
                sb.AppendLine("VALUES")
                sb.Append(sbValues.ToString())
            End If
            sb.AppendFormat(";{0}COMMIT TRANSACTION;", Environment.NewLine)
            Return SqlHelper.ExecuteNonQuery(sb.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
        Catch ex As Exception
            ' The database error is rewrapped with only its message, so the original exception and
            ' stack trace are not kept as the inner exception.
            Throw New Exception(String.Format("Error al guardar los permisos: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing after showing a message box if the query fails.
    ''' </summary>
    Public Shared Function GetPermitById_(ByVal PermitId As Integer, ByVal nIDSIST As Integer) As DataTable
        GetPermitById_ = Nothing
        Try
            GetPermitById_ = SqlHelper.ExecuteDatatable("SELECT * FROM PERMISOS WHERE SISTEMA_ID= " + nIDSIST.ToString() + " AND  ID_PERM = " & PermitId, [GLOBAL].CONFIG.CONN_STRING_PASS)
        Catch ex As Exception
            MessageBox.Show("Error al cargar permiso :" & ex.Message)
        End Try
    End Function

    Public Shared Function GetAllPermisosBySystem_(ByVal nIDSIST As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT * FROM PERMISOS WHERE SISTEMA_ID=" + nIDSIST.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
    End Function

    Public Shared Function GetAllPermisosByUser_(ByVal nIDUSER As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT * FROM PERMISOS_USUARIO WHERE ID_USUA=" + nIDUSER.ToString(), [GLOBAL].CONFIG.CONN_STRING_PASS)
    End Function

    ''' <summary>
    ''' Merges user, position and group flags into one object. Rows only ever set flags to True, so
    ''' a permission granted at any level ends up True; for example, user 3, position 7 and group 3
    ''' and 9 give 3, 7 and 9.
    ''' </summary>
    Public Shared Function GetAllPerms_(ByVal nIDSIST As Integer, ByVal nIDUSER As Integer, ByVal PositionId As Integer, ByVal GroupId As Integer) As CLS_PERMISOS
        Dim nPerms As New CLS_PERMISOS

        Dim Sqlstr As String = "SELECT * FROM PERMISOS_USUARIO WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_USUA=" + nIDUSER.ToString()
        GetAllUserPerms_(Sqlstr, nIDSIST, nPerms)

        Sqlstr = "SELECT * FROM PERMISOS_PUESTO WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_PUES=" & PositionId
        GetAllUserPerms_(Sqlstr, nIDSIST, nPerms)

        ' Groups come from the user's memberships. The loop below reuses the GroupId parameter as
        ' its variable, so the value passed in does not pick which groups are read.
        Dim Groups As List(Of Integer) = CLS_GROUP.GroupsIdsByUserId(nIDUSER)
        If Not Groups Is Nothing Then
            For Each GroupId In Groups
                Sqlstr = "SELECT * FROM PERMISOS_GRUPOS WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_GRUP=" & GroupId
                GetAllUserPerms_(Sqlstr, nIDSIST, nPerms)
            Next
        End If

        Return nPerms
    End Function

    ''' <summary>
    ''' The user, position and group loaders below all share the private overload, which takes a
    ''' ready-made query.
    ''' </summary>
    Public Shared Function GetPermisosByUserAndSystem_(ByVal nIDSIST As Integer, ByVal nIDUSER As Integer) As CLS_PERMISOS
        Dim Sqlstr As String = "SELECT * FROM PERMISOS_USUARIO WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_USUA=" + nIDUSER.ToString()
        Return GetPermisosByUserAndSystem_(Sqlstr, nIDSIST)
    End Function

    Public Shared Function GetPermisosByPuestoAndSystem_(ByVal nIDSIST As Integer, ByVal nID_PUES As Integer) As CLS_PERMISOS
        Dim Sqlstr As String = "SELECT * FROM PERMISOS_PUESTO WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_PUES=" + nID_PUES.ToString()
        Return GetPermisosByUserAndSystem_(Sqlstr, nIDSIST)
    End Function

    Public Shared Function GetPermByGroupAndSystem_(ByVal nIDSIST As Integer, ByVal GroupId As Integer) As CLS_PERMISOS
        Dim Sqlstr As String = "SELECT * FROM PERMISOS_GRUPOS WHERE NM_SIST=" + nIDSIST.ToString() + " AND ID_GRUP=" & GroupId.ToString()
        Return GetPermisosByUserAndSystem_(Sqlstr, nIDSIST)
    End Function

    ''' <summary>
    ''' Unlike GetAllUserPerms_, this does not catch errors, so a query failure or an ID_PERM above
    ''' 100 reaches the caller.
    ''' </summary>
    Private Shared Function GetPermisosByUserAndSystem_(ByVal Sqlstr As String, ByVal nIDSIST As Integer) As CLS_PERMISOS
        Dim DT As DataTable = SqlHelper.ExecuteDatatable(Sqlstr, [GLOBAL].CONFIG.CONN_STRING_PASS)
        Dim Result As New CLS_PERMISOS
        Result.Sistema = nIDSIST

        If Not DT Is Nothing Then
            For Each DR As DataRow In DT.Rows
                Result.Item(DR.Item("ID_PERM")) = True
            Next
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Adds flags to an existing object and never clears any. Errors are swallowed, so an ID_PERM
    ''' above 100 stops processing of that query's remaining rows while flags already set stay set.
    ''' </summary>
    Private Shared Sub GetAllUserPerms_(ByVal Sqlstr As String, ByVal nIDSIST As Integer, ByRef Perms As CLS_PERMISOS)
        Try
            Dim DT As DataTable = SqlHelper.ExecuteDatatable(Sqlstr, [GLOBAL].CONFIG.CONN_STRING_PASS)
            Dim DR As DataRow
            Perms.Sistema = nIDSIST

            If Not DT Is Nothing Then
                For Each DR In DT.Rows
                    Perms.Item(DR.Item("ID_PERM")) = True
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The short overloads fill in the current user's login and the configured connection string.
    ''' </summary>
    Public Shared Function GetGlobalPermissions(ByVal SystemCode As String) As CLS_PERMISOS
        Return GetGlobalPermissions(gUsuario.Login, SystemCode, Nothing, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetGlobalPermissions(ByVal SystemCode As String, ByVal OptionKey As String) As CLS_PERMISOS
        Return GetGlobalPermissions(gUsuario.Login, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetGlobalPermissions(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String) As CLS_PERMISOS
        Return GetGlobalPermissions(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Uses menu-option flags only when an option key is given and the user's groups define rows
    ''' for it; otherwise it uses the system-wide flags. It never returns Nothing: a missing result
    ''' becomes an empty object with every flag False.
    ''' </summary>
    Public Shared Function GetGlobalPermissions(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String, ByVal PassConnectionString As String) As CLS_PERMISOS
        Dim Permissions As CLS_PERMISOS

        If Not String.IsNullOrWhiteSpace(OptionKey) AndAlso UseMenuOptionPermissions(UserLogin, OptionKey, PassConnectionString) Then
            Permissions = GetMenuOptionPermissions(UserLogin, SystemCode, OptionKey, PassConnectionString)
        Else
            Permissions = GetPermissions(UserLogin, SystemCode, PassConnectionString)
        End If

        If Permissions Is Nothing Then
            Permissions = New CLS_PERMISOS
        End If

        Return Permissions
    End Function

    Public Shared Function GetPermissions(ByVal SystemCode As String) As CLS_PERMISOS
        Return GetPermissions(gUsuario.Login, SystemCode, CONFIG.PassConnectionString)
    End Function

    Public Shared Function GetPermissions(ByVal UserLogin As String, ByVal SystemCode As String) As CLS_PERMISOS
        Return GetPermissions(UserLogin, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' An unknown system code, one with ID 0 or less, returns an object with all flags False and
    ''' Sistema unset. Otherwise each row's Permitido bit is stored at index PERMISO_ID, so flags
    ''' can be cleared as well as set.
    ''' </summary>
    Public Shared Function GetPermissions(ByVal UserLogin As String, ByVal SystemCode As String, ByVal PassConnectionString As String) As CLS_PERMISOS
        Dim Permissions As New CLS_PERMISOS

        Permissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
        If Permissions._IDSIST <= 0 Then
            Return Permissions
        End If
        Permissions._SISTEMA = Permissions._IDSIST
        Dim dt As DataTable = GetPermissionsTable(UserLogin, SystemCode, PassConnectionString)

        If Not dt Is Nothing Then
            For Each DR As DataRow In dt.Rows
                Permissions.Item(DR.Item("PERMISO_ID")) = DR.Item("Permitido")
            Next
        End If

        Return Permissions
    End Function

    Public Shared Function GetPermissionsTable(ByVal SystemCode As String) As DataTable
        Return GetPermissionsTable(gUsuario.Login, SystemCode)
    End Function

    Public Shared Function GetPermissionsTable(ByVal UserLogin As String, ByVal SystemCode As String) As DataTable
        Return GetPermissionsTable(UserLogin, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Returns one row per permission defined for the system code, with Permitido 1 when the user
    ''' has a PERMISOS_USUARIO row for it and 0 otherwise. Cross joining USUARIO filtered on the
    ''' login returns no rows when the login is unknown. The system code is held in a VARCHAR(5)
    ''' variable, so SQL Server cuts longer codes to five characters.
    ''' </summary>
    Public Shared Function GetPermissionsTable(ByVal UserLogin As String, ByVal SystemCode As String, ByVal PassConnectionString As String) As DataTable
        Dim sb As New StringBuilder(" ")
        sb.AppendLine()
        sb.AppendLine("-- Permisos del sistema del usuario")
        sb.AppendFormat("DECLARE @USUARIO_LOGIN VARCHAR(100){0}", Environment.NewLine)
        sb.AppendLine()
        sb.AppendFormat("SET @USUARIO_LOGIN = '{0}'{1}", SqlValue(UserLogin), Environment.NewLine)
        sb.AppendLine()
        sb.AppendLine("DECLARE @SISTEMA_CLAVE VARCHAR(5)")
        sb.AppendFormat("SET @SISTEMA_CLAVE = '{0}'{1}", SqlValue(SystemCode), Environment.NewLine)
        sb.AppendLine()
        sb.AppendLine("select")
        sb.AppendLine("	user_perms.PERMISO_ID ")
        sb.AppendLine("	,case when permisos_usuario.ID_PERM is null then convert(bit,0) else convert(bit,1) end Permitido	")
        sb.AppendLine("from USUARIO")
        sb.AppendLine("cross join ")
        sb.AppendLine("(")
        sb.AppendLine("	select ")
        sb.AppendLine("		sisPermisos.*")
        sb.AppendLine("		,permisos_usuario.ID_USUA")
        sb.AppendLine("	from")
        sb.AppendLine("	(	")
        sb.AppendLine("		select PERMISOS.SISTEMA_ID, PERMISOS.ID_PERM PERMISO_ID, PERMISOS.NM_PERM PERMISO_NOMBRE from PERMISOS")
        sb.AppendLine("		INNER JOIN SISTEMA ON PERMISOS.SISTEMA_ID = SISTEMA.ID_SIST WHERE SISTEMA.CLAVE_SISTEMA = @SISTEMA_CLAVE")
        sb.AppendLine("	) sisPermisos")
        sb.AppendLine("	left join permisos_usuario on sisPermisos.SISTEMA_ID = PERMISOS_USUARIO.ID_SIST AND sisPermisos.PERMISO_ID = PERMISOS_USUARIO.ID_PERM AND PERMISOS_USUARIO.ID_USUA = dbo.FN_GET_ID_USUA(@USUARIO_LOGIN)")
        sb.AppendLine(") user_perms")
        sb.AppendLine("left join permisos_usuario on user_perms.SISTEMA_ID = PERMISOS_USUARIO.ID_SIST AND user_perms.PERMISO_ID = PERMISOS_USUARIO.ID_PERM AND PERMISOS_USUARIO.ID_USUA = dbo.FN_GET_ID_USUA(@USUARIO_LOGIN)")
        sb.AppendLine("where USUARIO.CODE_USUA = @USUARIO_LOGIN")
        sb.AppendLine("order by PERMISO_ID")

        Return SqlHelper.ExecuteDatatable(sb.ToString(), PassConnectionString)
    End Function

    Public Shared Function GetMenuOptionPermissions(ByVal SystemCode As String, ByVal OptionKey As String) As CLS_PERMISOS
        Return GetMenuOptionPermissions(gUsuario.Login, SystemCode, OptionKey)
    End Function

    Public Shared Function GetMenuOptionPermissions(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String) As CLS_PERMISOS
        Return GetMenuOptionPermissions(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Same flow as GetPermissions, but reads flags from the menu-option query and its ID_PERM and
    ''' PERMITIDO columns.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissions(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String, ByVal PassConnectionString As String) As CLS_PERMISOS
        Dim Permissions As New CLS_PERMISOS

        Permissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
        If Permissions._IDSIST <= 0 Then
            Return Permissions
        End If
        Permissions._SISTEMA = Permissions._IDSIST
        Dim dt As DataTable = GetMenuOptionPermissionsTable(UserLogin, SystemCode, OptionKey, PassConnectionString)

        If Not dt Is Nothing Then
            For Each DR As DataRow In dt.Rows
                Permissions.Item(DR.Item("ID_PERM")) = DR.Item("PERMITIDO")
            Next
        End If

        Return Permissions
    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ByVal SystemCode As String, ByVal OptionKey As String)
        Return GetMenuOptionPermissionsTable(gUsuario.Login, SystemCode, OptionKey)
    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String)
        Return GetMenuOptionPermissionsTable(UserLogin, SystemCode, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Gives rows only when at least one group of the user, with an active membership status of
    ''' 'A', has PERMISOS_GRUPOS_MENU_OPCIONES rows for the option key. In that case it lists every
    ''' permission of the system, repeated once per matching group row. PERMITIDO is 1 when
    ''' PERMISOS_MENU_OPCIONES_USUARIO holds a row for that option, user code and permission.
    ''' Repeated rows for one permission carry the same value, so setting the flag twice is
    ''' harmless.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissionsTable(ByVal UserLogin As String, ByVal SystemCode As String, ByVal OptionKey As String, ByVal PassConnectionString As String)
        Try
            Dim sb As New StringBuilder
            sb.AppendLine(String.Format("DECLARE @USUARIO_LOGIN VARCHAR(100) = '{0}'", SqlValue(UserLogin)))
            sb.AppendLine(String.Format("DECLARE @SISTEMA_CLAVE VARCHAR(5) = '{0}'", SqlValue(SystemCode)))
            sb.AppendLine(String.Format("DECLARE @OPTION_KEY VARCHAR(50) = '{0}'", SqlValue(OptionKey)))
            sb.AppendLine("-- Permisos de las opciones")
            sb.AppendLine("select")
            sb.AppendLine("	permisos.ID_PERM")
            sb.AppendLine("	,CASE WHEN permisos_menu_opciones_usuario.OPTION_KEY IS NULL THEN CONVERT(bit,0) ELSE CONVERT(bit,1) END PERMITIDO")
            sb.AppendLine("from PERMISOS")
            sb.AppendLine("INNER JOIN")
            sb.AppendLine("(	")
            sb.AppendLine("	select  ")
            sb.AppendLine("		permisos_totales.*")
            sb.AppendLine("	from")
            sb.AppendLine("	(")
            sb.AppendLine("		select ")
            sb.AppendLine("			CLAVE_SISTEMA")
            sb.AppendLine("			,GROUP_CODE")
            sb.AppendLine("		from PERMISOS_GRUPOS_MENU_OPCIONES")
            sb.AppendLine("		INNER JOIN SISTEMA ON PERMISOS_GRUPOS_MENU_OPCIONES.NM_SIST = SISTEMA.ID_SIST")
            sb.AppendLine("		WHERE PERMISOS_GRUPOS_MENU_OPCIONES.GROUP_CODE IN")
            sb.AppendLine("		(")
            sb.AppendLine("			select GRUPO.GROUP_CODE from USUARIO ")
            sb.AppendLine("			INNER JOIN GRUPO_USUARIO ON USUARIO.ID_USUA = GRUPO_USUARIO.ID_USUA")
            sb.AppendLine("			INNER JOIN GRUPO ON GRUPO_USUARIO.ID_GRUP = GRUPO.ID_GRUP")
            sb.AppendLine("			INNER JOIN SISTEMA ON SISTEMA.CLAVE_SISTEMA = @SISTEMA_CLAVE")
            sb.AppendLine("			WHERE USUARIO.CODE_USUA = @USUARIO_LOGIN")
            sb.AppendLine("				AND ESTATUS_USUARIO = 'A'")
            sb.AppendLine("		)	")
            sb.AppendLine("		AND PERMISOS_GRUPOS_MENU_OPCIONES.OPTION_KEY = @OPTION_KEY")
            sb.AppendLine("	) permisos_menu")
            sb.AppendLine("	inner join")
            sb.AppendLine("    (")
            sb.AppendLine("		select ")
            sb.AppendLine("			PERMISOS.SISTEMA_ID, PERMISOS.ID_PERM PERMISO_ID, PERMISOS.NM_PERM PERMISO_NOMBRE ")
            sb.AppendLine("		from PERMISOS")
            sb.AppendLine("		INNER JOIN SISTEMA ON PERMISOS.SISTEMA_ID = SISTEMA.ID_SIST")
            sb.AppendLine("		WHERE SISTEMA.CLAVE_SISTEMA = @SISTEMA_CLAVE")
            ' The join condition does not relate the two sides, so each permission of the system
            ' is paired with every matching group-option row.
            sb.AppendLine("	) permisos_totales ON permisos_menu.GROUP_CODE IS NOT NULL")
            sb.AppendLine(") permisos_grupos on PERMISOS.SISTEMA_ID = permisos_grupos.SISTEMA_ID and PERMISOS.ID_PERM = permisos_grupos.PERMISO_ID")
            sb.AppendLine("left join permisos_menu_opciones_usuario on permisos_menu_opciones_usuario.OPTION_KEY = @OPTION_KEY and permisos_menu_opciones_usuario.USER_CODE = @USUARIO_LOGIN and PERMISOS.ID_PERM = permisos_menu_opciones_usuario.ID_PERM")
            Return SqlHelper.ExecuteDatatable(sb.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al consultar los permisos de la opción: {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionGroupPermissions(ByVal GroupCode As String, ByVal SystemCode As String) As CLS_PERMISOS
        Return GetMenuOptionGroupPermissions(GroupCode, SystemCode, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Reads the group's flags for a system from every option key, because the query has no
    ''' OPTION_KEY filter. An unknown system code returns an empty object.
    ''' </summary>
    Public Shared Function GetMenuOptionGroupPermissions(ByVal GroupCode As String, ByVal SystemCode As String, ByVal PassConnectionString As String) As CLS_PERMISOS
        Try
            Dim Permissions As New CLS_PERMISOS

            Permissions._IDSIST = CLS_SISTEMA.GetSistemaId(SystemCode, PassConnectionString)
            If Permissions._IDSIST <= 0 Then
                Return Permissions
            End If
            Permissions._SISTEMA = Permissions._IDSIST
            Dim sb As New StringBuilder
            sb.AppendFormat("SELECT ID_PERM FROM PERMISOS_GRUPOS_MENU_OPCIONES WHERE GROUP_CODE = '{0}' AND NM_SIST = {1}", SqlValue(GroupCode), Permissions._IDSIST)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sb.ToString(), PassConnectionString)

            If Not dt Is Nothing Then
                For Each DR As DataRow In dt.Rows
                    Permissions.Item(DR.Item("ID_PERM")) = True
                Next
            End If

            Return Permissions
        Catch ex As Exception
            Throw New Exception(String.Format("Error al consultar los permisos de grupo para la opción de menú: {0}", ex.Message))
        End Try
    End Function

    Public Shared Function UseMenuOptionPermissions(ByVal OptionKey As String) As Boolean
        Return UseMenuOptionPermissions(gUsuario.Login, OptionKey)
    End Function

    Public Shared Function UseMenuOptionPermissions(ByVal UserLogin As String, ByVal OptionKey As String) As Boolean
        Return UseMenuOptionPermissions(UserLogin, OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Returns True when any active membership of the user, in a group whose LOGIC is neither
    ''' LOGIC_GENERAL nor LOGIC_PRIVATE_USER, has a group-option row for the key. The batch always
    ''' selects 1 or 0, which is then converted to Boolean.
    ''' </summary>
    Public Shared Function UseMenuOptionPermissions(ByVal UserLogin As String, ByVal OptionKey As String, ByVal PassConnectionString As String) As Boolean
        Try
            Dim sb As New StringBuilder
            sb.AppendLine(String.Format("DECLARE @USUARIO_LOGIN VARCHAR(100) = '{0}'", SqlValue(UserLogin)))
            sb.AppendLine(String.Format("DECLARE @OPTION_KEY VARCHAR(50) = '{0}'", SqlValue(OptionKey)))
            sb.AppendLine("-- determinar si para el usuario se toma en cuenta los permisos por opciones de menú o los permisos del sistema")
            sb.AppendLine("IF EXISTS(select CLAVE_SISTEMA")
            sb.AppendLine("from PERMISOS_GRUPOS_MENU_OPCIONES")
            sb.AppendLine("INNER JOIN SISTEMA ON PERMISOS_GRUPOS_MENU_OPCIONES.NM_SIST = SISTEMA.ID_SIST")
            sb.AppendLine("where GROUP_CODE IN (")
            sb.AppendLine("	select GRUPO.GROUP_CODE from USUARIO")
            sb.AppendLine("	inner join GRUPO_USUARIO on usuario.ID_USUA = GRUPO_USUARIO.ID_USUA")
            sb.AppendLine("	inner join grupo on grupo_usuario.ID_GRUP = grupo.ID_GRUP")
            sb.AppendLine("	WHERE USUARIO.CODE_USUA = @USUARIO_LOGIN")
            sb.AppendLine("	AND GRUPO_USUARIO.ESTATUS_USUARIO = 'A'")
            sb.AppendLine("	and GRUPO.LOGIC not in ('LOGIC_GENERAL', 'LOGIC_PRIVATE_USER')")
            sb.AppendLine(")")
            sb.AppendLine("AND PERMISOS_GRUPOS_MENU_OPCIONES.OPTION_KEY = @OPTION_KEY)")
            sb.AppendLine("BEGIN")
            sb.AppendLine("   select 1")
            sb.AppendLine("END")
            sb.AppendLine("ELSE")
            sb.AppendLine("BEGIN")
            sb.AppendLine("	select 0")
            sb.AppendLine("END")
            Dim Result As Boolean = SqlHelper.ExecuteScalar(sb.ToString(), PassConnectionString)
            Return Result
        Catch ex As Exception
            Throw New Exception(String.Format("Error al consultar el uso de las opciones menú para el usuario: {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionGroups(ByVal OptionKey As String)
        Return GetMenuOptionGroups(OptionKey, CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' Returns a DataTable of OPTION_KEY and GROUP_CODE pairs for the option, across all systems.
    ''' </summary>
    Public Shared Function GetMenuOptionGroups(ByVal OptionKey As String, ByVal PassConnectionString As String)
        Try
            Dim sb As New StringBuilder
            sb.AppendFormat("select OPTION_KEY,GROUP_CODE from PERMISOS_GRUPOS_MENU_OPCIONES where OPTION_KEY = '{0}'", SqlValue(OptionKey))
            Return SqlHelper.ExecuteDatatable(sb.ToString(), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener los grupos para la opción de menú: {0}", ex.Message))
        End Try
    End Function

    Public Shared Sub ClearMenuOptionGroups(ByVal OptionKey As String)
        ClearMenuOptionGroups(OptionKey, CONFIG.PassConnectionString)
    End Sub

    ''' <summary>
    ''' Deletes every group's rows for the option in all systems. The DELETE is run through
    ''' ExecuteDatatable, and its result is thrown away.
    ''' </summary>
    Public Shared Sub ClearMenuOptionGroups(ByVal OptionKey As String, ByVal PassConnectionString As String)
        Try
            SqlHelper.ExecuteDatatable(String.Format("DELETE FROM PERMISOS_GRUPOS_MENU_OPCIONES WHERE OPTION_KEY = '{0}'", SqlValue(OptionKey)), PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("Error al quitar los grupos de la opción de menú: {0}", ex.Message))
        End Try
    End Sub

#End Region

End Class
End Namespace

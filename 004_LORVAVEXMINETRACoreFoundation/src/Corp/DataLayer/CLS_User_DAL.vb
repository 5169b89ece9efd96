Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace Corp.DataLayer
    ''' <summary>
    ''' Usuarios de la central DbMinetra (tablas USUARIO, GruposUsuarios y GRUPO).
    ''' </summary>
    Public NotInheritable Class CLS_User_DAL

        ' Renglón con la forma que lee CLS_USUARIO.GetEntityObject.
        Private Const UserColumns As String = "U.IDUSUARIO AS IDDBMINETRA, U.CVEUSU AS INICIALES, U.LOGIN, U.NOMBRE AS USERNAME, U.PASS AS PASSWORD, U.EMAIL, " &
            "(SELECT MIN(GU.IdGrupo) FROM GruposUsuarios GU WHERE GU.IdUsuario = U.IDUSUARIO) AS IDGROUP, U.CVEPTO AS CVEPUESTO, " &
            "U.NIVELUS, U.DIAINI, U.DIAFIN, U.DIAS, U.HORAINI, U.HORAFIN, U.useEmail"

        ''' <summary>
        ''' The constructor is private, so the class is never instantiated and only its shared
        ''' members are used.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Delegates to CLS_USUARIO with the DbMinetra connection string taken from CONFIG_CORP, so
        ''' CONFIG_CORP must be loaded before this is called.
        ''' </summary>
        Public Shared Function GetAllUsers() As DataTable
            Return CLS_USUARIO.GetAllUsuarioDbMinetra([GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
        End Function

        ''' <summary>
        ''' El usuario con ese login; Nothing si no existe.
        ''' </summary>
        Public Shared Function GetUserByLogin(Login As String) As CLS_USUARIO
            ' The lookup goes through FirstUser, so if several rows share a login, the one with
            ' the lowest IDUSUARIO is returned.
            Return FirstUser("WHERE U.LOGIN = @LOGIN", SqlParam("@LOGIN", Login))
        End Function

        Public Shared Function GetUserByInitials(Initials As String) As CLS_USUARIO
            Return FirstUser("WHERE U.CVEUSU = @CVEUSU", SqlParam("@CVEUSU", Initials))
        End Function

        ''' <summary>
        ''' Los usuarios del grupo con esa clave.
        ''' </summary>
        Public Shared Function GetUsersByGroup(GroupCode As String) As List(Of CLS_USUARIO)
            Dim Users As New List(Of CLS_USUARIO)
            ' The IN subquery returns each user once, even if several GruposUsuarios rows, or
            ' several GRUPO rows with that code, link to it. An unknown code gives an empty list,
            ' never Nothing.
            For Each row As DataRow In Query("WHERE U.IDUSUARIO IN (SELECT GU.IdUsuario FROM GruposUsuarios GU INNER JOIN GRUPO G ON G.ID_GRUP = GU.IdGrupo WHERE G.GROUP_CODE = @GROUP_CODE)",
                                             SqlParam("@GROUP_CODE", GroupCode)).Rows
                Users.Add(CLS_USUARIO.GetEntityObject(row))
            Next
            Return Users
        End Function

        ''' <summary>
        ''' Returns Nothing when no row matches; otherwise it returns the first row in Query's
        ''' IDUSUARIO order.
        ''' </summary>
        Private Shared Function FirstUser(Condition As String, Parameter As SqlParameter) As CLS_USUARIO
            Dim dt As DataTable = Query(Condition, Parameter)
            If dt.Rows.Count = 0 Then Return Nothing
            Return CLS_USUARIO.GetEntityObject(dt.Rows(0))
        End Function

        ''' <summary>
        ''' Condition is pasted as text after the FROM, so it must start with WHERE and refer to
        ''' USUARIO as U, while the value travels only in Parameter. The UserColumns aliases give
        ''' each row the shape CLS_USUARIO.GetEntityObject reads, and IDGROUP is the user's smallest
        ''' group Id, or NULL when the user has no group.
        ''' </summary>
        Private Shared Function Query(Condition As String, Parameter As SqlParameter) As DataTable
            Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM USUARIO U {1} ORDER BY U.IDUSUARIO", UserColumns, Condition),
                [GLOBAL].CONFIG_CORP.DbMinetraConnectionString, Parameter)
        End Function

    End Class
End Namespace

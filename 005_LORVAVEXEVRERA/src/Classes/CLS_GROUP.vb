Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' A user group of the password database: table GRUPO (ID_GRUP, GROUP_CODE, DESCRIPCION, LOGIC)
''' with the members in GruposUsuarios (IdGrupo, IdUsuario, IdUsuarioA).
''' </summary>
<Serializable()>
Public Class CLS_GROUP

    Public Property ID As Integer
    Public Property Clave As String = String.Empty
    Public Property Descripcion As String = String.Empty
    Public Property Logic As String = String.Empty

    Private Const GroupColumns As String = "ID_GRUP AS ID, ID_GRUP AS IDGROUP, GROUP_CODE, DESCRIPCION AS GROUPNAME, LOGIC"

    ''' <summary>
    ''' Every group of the database: ID and IDGROUP (both the group's id), GROUP_CODE, GROUPNAME
    ''' and LOGIC. Works on a project's password database and on DbMinetra alike.
    ''' </summary>
    Public Shared Function GetAllGroups(ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT " & GroupColumns & " FROM GRUPO ORDER BY ID_GRUP", ConnectionString)
    End Function

    ''' <summary>
    ''' One row per membership: IDOPERATOR (the user's id), IDGROUP, and the user's NAME,
    ''' INICIALES and PASSWORD (as stored, encoded).
    ''' </summary>
    Public Shared Function GetAllRelations(ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT GU.IdUsuario AS IDOPERATOR, GU.IdGrupo AS IDGROUP, U.NOMBRE AS NAME, U.CVEUSU AS INICIALES, U.PASS AS PASSWORD " &
                                          "FROM GruposUsuarios GU INNER JOIN USUARIO U ON U.IDUSUARIO = GU.IdUsuario", ConnectionString)
    End Function

    ''' <summary>
    ''' The ids of the groups the user belongs to, in the open project's password database.
    ''' </summary>
    Public Shared Function GroupsIdsByUserId(ByVal UserId As Integer) As List(Of Integer)
        Dim table = SqlHelper.ExecuteDatatable("SELECT IdGrupo FROM GruposUsuarios WHERE IdUsuario = @IdUsuario", [GLOBAL].CONFIG.PassConnectionString,
                                               New SqlParameter("@IdUsuario", UserId))
        Return table.Rows.Cast(Of DataRow)().Select(Function(row) Convert.ToInt32(row("IdGrupo"))).ToList()
    End Function

    ''' <summary>
    ''' The groups the user belongs to, in the open project's password database.
    ''' </summary>
    Friend Shared Function GroupsByUserId(ByVal UserId As Integer) As List(Of CLS_GROUP)
        Dim table = SqlHelper.ExecuteDatatable("SELECT " & GroupColumns & " FROM GRUPO INNER JOIN GruposUsuarios ON GruposUsuarios.IdGrupo = GRUPO.ID_GRUP WHERE GruposUsuarios.IdUsuario = @IdUsuario",
                                               [GLOBAL].CONFIG.PassConnectionString, New SqlParameter("@IdUsuario", UserId))
        Return table.Rows.Cast(Of DataRow)().Select(Function(row) GetEntityObject(row)).ToList()
    End Function

    ''' <summary>
    ''' A group from a row shaped like GetAllGroups'; missing or null columns keep the defaults.
    ''' </summary>
    Public Shared Function GetEntityObject(ByVal Row As DataRow) As CLS_GROUP
        Dim group As New CLS_GROUP
        If Row Is Nothing Then Return group
        If HasValue(Row, "ID") Then group.ID = Convert.ToInt32(Row("ID"))
        If HasValue(Row, "GROUP_CODE") Then group.Clave = Row("GROUP_CODE").ToString().Trim()
        If HasValue(Row, "GROUPNAME") Then group.Descripcion = Row("GROUPNAME").ToString().Trim()
        If HasValue(Row, "LOGIC") Then group.Logic = Row("LOGIC").ToString().Trim()
        Return group
    End Function

    Friend Shared Function HasValue(ByVal Row As DataRow, ByVal Column As String) As Boolean
        Return Row.Table.Columns.Contains(Column) AndAlso Not IsDBNull(Row(Column))
    End Function

    ''' <summary>
    ''' Adds the group to DbMinetra for the project and licence given and returns its new id.
    ''' </summary>
    Public Function SaveInDbMinetra(ByVal ProjectId As Integer, ByVal LicenseSerial As String) As Integer
        Dim result = SqlHelper.ExecuteScalar(
            "INSERT INTO GRUPO (GROUP_CODE, DESCRIPCION, LOGIC, PROJECT_ID, LICENSE_SERIAL) VALUES (@GROUP_CODE, @DESCRIPCION, @LOGIC, @PROJECT_ID, @LICENSE_SERIAL) SELECT SCOPE_IDENTITY()",
            [GLOBAL].CONFIG_CORP.DbMinetraConnectionString,
            New SqlParameter("@GROUP_CODE", Clave), New SqlParameter("@DESCRIPCION", Descripcion), New SqlParameter("@LOGIC", Logic),
            New SqlParameter("@PROJECT_ID", ProjectId), New SqlParameter("@LICENSE_SERIAL", LicenseSerial))
        If result Is Nothing OrElse result Is DBNull.Value Then Return 0
        Return Convert.ToInt32(result)
    End Function

End Class
End Namespace

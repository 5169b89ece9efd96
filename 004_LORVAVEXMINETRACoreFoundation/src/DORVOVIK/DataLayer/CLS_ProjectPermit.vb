Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Proyectos a los que puede entrar cada usuario: en la base de datos de contraseñas (tabla
    ''' PERMISOS_PROYECTO, por Id de proyecto) y en la central DbMinetra (ARK_PERMISOS_PROYECTO, por
    ''' código de proyecto).
    ''' </summary>
    Public Class CLS_ProjectPermit
        ''' <summary>
        ''' This is the name of the password-database table. The name of the central DbMinetra table
        ''' is in CLS_ProjectPermission_Info.FieldName.
        ''' </summary>
        Public Const TableName As String = "PERMISOS_PROYECTO"

        ''' <summary>
        ''' Used only for PERMISOS_PROYECTO. The DbMinetra methods use CONFIG_CORP's connection
        ''' string instead.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.PassConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Id de proyecto (Integer) y si el usuario puede entrar.
        ''' </summary>
        Public Function GetProjectPermitions(Iniciales As String) As Hashtable
            ' The keys are Integer project Ids, and a NULL PERMISO becomes False. If the same
            ' project appears twice, the later row overwrites the earlier one. The table is empty
            ' when the user has no rows.
            Dim Result As New Hashtable
            For Each row As DataRow In SqlHelper.ExecuteDatatable(
                    "SELECT PROJECTID, PERMISO FROM PERMISOS_PROYECTO WHERE INICPW = @INICPW", ConnectionString, SqlParam("@INICPW", Iniciales)).Rows
                Result(CInt(row("PROJECTID"))) = Not IsDBNull(row("PERMISO")) AndAlso CBool(row("PERMISO"))
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Reemplaza los permisos del usuario por los de la tabla (Id de proyecto y Boolean).
        ''' </summary>
        Public Function SaveProjectPermitions(Iniciales As String, ProjectPermitions As Hashtable) As Boolean
            Dim Parameters As New List(Of SqlParameter) From {SqlParam("@INICPW", Iniciales)}
            ' Everything is sent as one batch: delete all of the user's rows, then one INSERT per
            ' entry with numbered parameters. For example, two entries add @Project0, @Permit0,
            ' @Project1 and @Permit1 after @INICPW. An empty Hashtable only deletes the user's
            ' permissions.
            Dim Sql As New Text.StringBuilder("DELETE FROM PERMISOS_PROYECTO WHERE INICPW = @INICPW;")
            Dim i As Integer = 0
            For Each Entry As DictionaryEntry In ProjectPermitions
                Sql.AppendFormat(" INSERT INTO PERMISOS_PROYECTO (INICPW, PROJECTID, PERMISO) VALUES (@INICPW, @Project{0}, @Permit{0});", i)
                ' Keys and values are converted with CInt and CBool while the batch is built. A
                ' value that cannot be converted makes the call fail before anything is sent.
                Parameters.Add(SqlParam("@Project" & i, CInt(Entry.Key)))
                Parameters.Add(SqlParam("@Permit" & i, CBool(Entry.Value)))
                i += 1
            Next
            SqlHelper.ExecuteNonQuery(Sql.ToString(), ConnectionString, Parameters.ToArray())
            ' Returns True whenever ExecuteNonQuery completes without throwing; the row count is
            ' not checked.
            Return True
        End Function

        ''' <summary>
        ''' Los permisos del usuario en la central: código de proyecto, si lo administra y su nivel de
        ''' usuario.
        ''' </summary>
        Public Function GetProjectPermitionsDbMinetra(Iniciales As String) As List(Of (Codigo As String, PermisoAdministrador As Boolean, PermisoUsuario As Integer))
            ' Returns the same data as GetProjectPermissions, reshaped into named tuples without
            ' Iniciales, in the same project-code order.
            Dim Result As New List(Of (Codigo As String, PermisoAdministrador As Boolean, PermisoUsuario As Integer))
            For Each Permission As CLS_ProjectPermission_Info In GetProjectPermissions(Iniciales)
                Result.Add((Permission.ProjectCode, Permission.AdminPermission, Permission.UserPermission))
            Next
            Return Result
        End Function

        Public Function GetProjectPermissions(Iniciales As String) As List(Of CLS_ProjectPermission_Info)
            Dim Result As New List(Of CLS_ProjectPermission_Info)
            ' Reads DbMinetra through CONFIG_CORP rather than ConnectionString, ordered by project
            ' code.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(
                    "SELECT INICPW, CODIGO, PERMISO_ADMIN, PERMISO_USUARIO FROM ARK_PERMISOS_PROYECTO WHERE INICPW = @INICPW ORDER BY CODIGO", [GLOBAL].CONFIG_CORP.DbMinetraConnectionString,
                    SqlParam("@INICPW", Iniciales)).Rows
                Dim Info As New CLS_ProjectPermission_Info
                With Info
                    ' INICPW and CODIGO are trimmed, so padded values compare equal to plain
                    ' strings. Null admin and user permissions stay False and 0.
                    .Iniciales = CStr(row(CLS_ProjectPermission_Info.FieldName.Iniciales)).Trim()
                    If Not IsDBNull(row(CLS_ProjectPermission_Info.FieldName.ProjectCode)) Then .ProjectCode = CStr(row(CLS_ProjectPermission_Info.FieldName.ProjectCode)).Trim()
                    If Not IsDBNull(row(CLS_ProjectPermission_Info.FieldName.AdminPermission)) Then .AdminPermission = CBool(row(CLS_ProjectPermission_Info.FieldName.AdminPermission))
                    If Not IsDBNull(row(CLS_ProjectPermission_Info.FieldName.UserPermission)) Then .UserPermission = CInt(row(CLS_ProjectPermission_Info.FieldName.UserPermission))
                End With
                Result.Add(Info)
            Next
            Return Result
        End Function

    End Class
End Namespace

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Pertenencia de los usuarios a los grupos (tabla CG_USUARIOS_GRUPO). Además de los Id guarda
    ''' las iniciales del usuario (INICPW) y la clave del grupo (GRP_CVE), que es como la leen los
    ''' permisos de menú.
    ''' </summary>
    Public Class CLS_RelGroupUser
        ''' <summary>
        ''' Exposed for callers; the SQL statements in this class write the table name out
        ''' literally, so they do not read this constant.
        ''' </summary>
        Public Const TableName As String = "CG_USUARIOS_GRUPO"

        Public Property ConnectionString As String

        ''' <summary>
        ''' This class has no parameterless constructor reading [GLOBAL].CONFIG, unlike the other
        ''' data classes here, so every caller has to supply the connection string.
        ''' </summary>
        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>
        ''' Passes Nothing as the licence to the two-argument overload, which does all the work,
        ''' including writing the new Id back onto the entity.
        ''' </summary>
        Public Function Insert(Group As CLS_RelGroupUserInfo) As Long
            Return Insert(Group, Nothing)
        End Function

        ''' <summary>
        ''' Como Insert, y además guarda la licencia con la que se dio de alta (superusuario).
        ''' Las iniciales se toman del usuario cuando no vienen en la entidad.
        ''' </summary>
        Public Function Insert(Group As CLS_RelGroupUserInfo, License As String) As Long
            ' COALESCE keeps @INICPW when it is not NULL, and otherwise copies INICPW from the
            ' CG_USUARIOS row whose Id is @User_Id. For example, with empty initials and UserId 7,
            ' the row stores user 7's initials, or NULL if there is no user 7. The trailing SELECT
            ' CAST(SCOPE_IDENTITY() AS BIGINT) runs in the same batch, so ExecuteScalar receives
            ' the new row's identity.
            Const Sql As String = "INSERT INTO CG_USUARIOS_GRUPO (Group_Id, User_Id, Status, Create_Date, Create_User, INICPW, GRP_CVE, LICENCIA) " &
                "VALUES (@Group_Id, @User_Id, @Status, @Create_Date, @Create_User, COALESCE(@INICPW, (SELECT u.INICPW FROM CG_USUARIOS u WHERE u.Id = @User_Id)), " &
                "@GRP_CVE, @LICENCIA); SELECT CAST(SCOPE_IDENTITY() AS BIGINT)"
            With Group
                ' A DateTime.MinValue creation date counts as unset and is replaced with the local
                ' Now on the entity itself, so the caller sees the stored value.
                If .CreateDate = DateTime.MinValue Then .CreateDate = Now
                ' Status goes in as its integer value. Empty initials are sent as Nothing rather
                ' than "", because an empty string is not NULL and COALESCE would keep it instead
                ' of falling back to the user's initials.
                .Id = CLng(SqlHelper.ExecuteScalar(Sql, ConnectionString,
                    SqlParam("@Group_Id", .GroupId), SqlParam("@User_Id", .UserId), SqlParam("@Status", CInt(.Status)), SqlParam("@Create_Date", .CreateDate),
                    SqlParam("@Create_User", .CreateUser), SqlParam("@INICPW", If(String.IsNullOrEmpty(.Iniciales), Nothing, .Iniciales)),
                    SqlParam("@GRP_CVE", .ClaveGroup), SqlParam("@LICENCIA", License)))
                ' The same Id is returned and also left on the entity.
                Return .Id
            End With
        End Function

        ''' <summary>
        ''' Las pertenencias con ese estado y, si vienen, ese Id, grupo o usuario.
        ''' </summary>
        Public Function FindBy(Group As CLS_RelGroupUserInfo) As List(Of CLS_RelGroupUserInfo)
            ' Status is always a condition, so one search never spans several statuses. The WHERE
            ' clause is therefore never empty.
            Dim Conditions As New List(Of String) From {"Status = @Status"}
            Dim Parameters As New List(Of SqlParameter) From {SqlParam("@Status", CInt(Group.Status))}
            ' Each optional filter adds its condition and its parameter together, so every
            ' placeholder has a value. Ids of 0 or less and an empty group key are ignored. For
            ' example, GroupId 3 with UserId 0 gives "Status = @Status AND Group_Id = @Group_Id".
            If Group.Id > 0 Then Conditions.Add("Id = @Id") : Parameters.Add(SqlParam("@Id", Group.Id))
            If Group.GroupId > 0 Then Conditions.Add("Group_Id = @Group_Id") : Parameters.Add(SqlParam("@Group_Id", Group.GroupId))
            If Group.UserId > 0 Then Conditions.Add("User_Id = @User_Id") : Parameters.Add(SqlParam("@User_Id", Group.UserId))
            If Not String.IsNullOrEmpty(Group.ClaveGroup) Then Conditions.Add("GRP_CVE = @GRP_CVE") : Parameters.Add(SqlParam("@GRP_CVE", Group.ClaveGroup))

            ' Conditions are joined with AND, so all of the filters that were set must match.
            ' Ordering by Id returns the rows in identity order.
            Dim Sql As String = "SELECT Id, Group_Id, User_Id, Status, Create_Date, Create_User, INICPW, GRP_CVE FROM CG_USUARIOS_GRUPO WHERE " &
                String.Join(" AND ", Conditions) & " ORDER BY Id"
            Dim Result As New List(Of CLS_RelGroupUserInfo)
            ' One entity is built per row. The first six columns are read through the entity's
            ' FieldName names, and INICPW and GRP_CVE by their literal column names.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(Sql, ConnectionString, Parameters.ToArray()).Rows
                Dim Info As New CLS_RelGroupUserInfo
                With Info
                    ' Id is read without a DBNull check. Every other column is assigned only when
                    ' it is not null, so it keeps the entity's default otherwise.
                    .Id = row(CLS_RelGroupUserInfo.FieldName.Id)
                    If Not IsDBNull(row(CLS_RelGroupUserInfo.FieldName.GroupId)) Then .GroupId = row(CLS_RelGroupUserInfo.FieldName.GroupId)
                    If Not IsDBNull(row(CLS_RelGroupUserInfo.FieldName.UserId)) Then .UserId = row(CLS_RelGroupUserInfo.FieldName.UserId)
                    If Not IsDBNull(row(CLS_RelGroupUserInfo.FieldName.Status)) Then .Status = CInt(row(CLS_RelGroupUserInfo.FieldName.Status))
                    If Not IsDBNull(row(CLS_RelGroupUserInfo.FieldName.CreateDate)) Then .CreateDate = row(CLS_RelGroupUserInfo.FieldName.CreateDate)
                    If Not IsDBNull(row(CLS_RelGroupUserInfo.FieldName.CreateUser)) Then .CreateUser = row(CLS_RelGroupUserInfo.FieldName.CreateUser)
                    ' Initials and group key are trimmed of surrounding blanks, as the permission
                    ' lookups do with their keys, so that comparisons against them match.
                    If Not IsDBNull(row("INICPW")) Then .Iniciales = CStr(row("INICPW")).Trim()
                    If Not IsDBNull(row("GRP_CVE")) Then .ClaveGroup = CStr(row("GRP_CVE")).Trim()
                End With
                Result.Add(Info)
            Next
            ' The result is an empty list when nothing matches, never Nothing.
            Return Result
        End Function

    End Class
End Namespace

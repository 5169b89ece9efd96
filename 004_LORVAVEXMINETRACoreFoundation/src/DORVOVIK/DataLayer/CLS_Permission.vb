Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Permisos de cada sistema (tabla PERMISOS99 de la base de datos de contraseñas); un permiso se
    ''' identifica por su sistema y su índice.
    ''' </summary>
    Public Class CLS_Permission

        ''' <summary>
        ''' These are the columns Query reads. Id, SystemId, Index, Description, UserDefault and
        ''' Group map to them through CLS_PermissionInfo.FieldName.
        ''' </summary>
        Private Const SelectColumns As String = "ID, CVESIST, PERMISO, DESPERMIT, DEFUSR, GRUPO"

        ''' <summary>
        ''' The constructor sets this from CONFIG.PassConnectionString when CONFIG exists; otherwise
        ''' callers must assign it before calling any method.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.PassConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Looks up a permission by its row ID and returns Nothing when no row has it.
        ''' </summary>
        Public Function GetEntityObject(Id As Int32) As CLS_PermissionInfo
            Return Query("ID = @ID", SqlParam("@ID", Id))
        End Function

        ''' <summary>
        ''' Looks up a permission by system and index, the pair that identifies it. If more than one
        ''' row shares the pair, Query returns the one with the lowest ID.
        ''' </summary>
        Public Function GetEntityObject(SystemId As Integer, Index As Integer) As CLS_PermissionInfo
            Return Query("CVESIST = @CVESIST AND PERMISO = @PERMISO", SqlParam("@CVESIST", SystemId), SqlParam("@PERMISO", Index))
        End Function

        ''' <summary>
        ''' Only the first row in ID order becomes an object. Null columns leave their property at
        ''' its default, and DEFUSR is converted with CBool.
        ''' </summary>
        Private Function Query(Condition As String, ParamArray Parameters As SqlParameter()) As CLS_PermissionInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM PERMISOS99 WHERE {1} ORDER BY ID", SelectColumns, Condition), ConnectionString, Parameters)
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            Dim Info As New CLS_PermissionInfo
            With Info
                .Id = row(CLS_PermissionInfo.FieldName.Id)
                If Not IsDBNull(row(CLS_PermissionInfo.FieldName.SystemId)) Then .SystemId = row(CLS_PermissionInfo.FieldName.SystemId)
                If Not IsDBNull(row(CLS_PermissionInfo.FieldName.Index)) Then .Index = row(CLS_PermissionInfo.FieldName.Index)
                If Not IsDBNull(row(CLS_PermissionInfo.FieldName.Description)) Then .Description = row(CLS_PermissionInfo.FieldName.Description)
                If Not IsDBNull(row(CLS_PermissionInfo.FieldName.UserDefault)) Then .UserDefault = CBool(row(CLS_PermissionInfo.FieldName.UserDefault))
                If Not IsDBNull(row(CLS_PermissionInfo.FieldName.Group)) Then .Group = row(CLS_PermissionInfo.FieldName.Group)
            End With
            Return Info
        End Function

        Public Function Insert(PermissionInfo As CLS_PermissionInfo) As Integer
            With PermissionInfo
                ' The batch returns SCOPE_IDENTITY as INT. That value is written back into the
                ' object's Id and is also the return value.
                .Id = CInt(SqlHelper.ExecuteScalar(
                    "INSERT INTO PERMISOS99 (CVESIST, PERMISO, DESPERMIT, DEFUSR, GRUPO) VALUES (@CVESIST, @PERMISO, @DESPERMIT, @DEFUSR, @GRUPO); SELECT CAST(SCOPE_IDENTITY() AS INT)", ConnectionString,
                    SqlParam("@CVESIST", .SystemId), SqlParam("@PERMISO", .Index), SqlParam("@DESPERMIT", .Description), SqlParam("@DEFUSR", .UserDefault), SqlParam("@GRUPO", .Group)))
                Return .Id
            End With
        End Function

        Public Function Update(PermissionInfo As CLS_PermissionInfo) As Integer
            With PermissionInfo
                ' Every column is overwritten, including Group. Returns the number of rows
                ' changed, which is 0 when no row has the object's Id.
                Return SqlHelper.ExecuteNonQuery(
                    "UPDATE PERMISOS99 SET CVESIST = @CVESIST, PERMISO = @PERMISO, DESPERMIT = @DESPERMIT, DEFUSR = @DEFUSR, GRUPO = @GRUPO WHERE ID = @ID", ConnectionString,
                    SqlParam("@CVESIST", .SystemId), SqlParam("@PERMISO", .Index), SqlParam("@DESPERMIT", .Description), SqlParam("@DEFUSR", .UserDefault),
                    SqlParam("@GRUPO", .Group), SqlParam("@ID", .Id))
            End With
        End Function

        ''' <summary>
        ''' Da de alta el permiso del sistema, o actualiza su descripción y su valor por omisión si ya
        ''' existe. Devuelve su Id.
        ''' </summary>
        Public Function CreateSystemPermission(SystemId As Integer, Index As Integer, Description As String, UserDefault As Boolean) As Integer
            ' This is an upsert keyed on SystemId and Index. For example, if (3, 7) is missing, a
            ' new row is inserted and its new Id returned. If it exists, only Description and
            ' UserDefault change, Group keeps its stored value, and the existing Id is returned.
            Dim Info As CLS_PermissionInfo = GetEntityObject(SystemId, Index)
            If Info Is Nothing Then
                Return Insert(New CLS_PermissionInfo With {.SystemId = SystemId, .Index = Index, .Description = Description, .UserDefault = UserDefault})
            End If
            Info.Description = Description
            Info.UserDefault = UserDefault
            ' The row count from Update is not checked; the Id of the row found is returned either
            ' way.
            Update(Info)
            Return Info.Id
        End Function

    End Class
End Namespace

Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Proyectos a los que puede entrar cada grupo (tabla PERMISOS_PROYECTO_GRUPO de la base de datos
    ''' de contraseñas, por clave de grupo y clave de proyecto).
    ''' </summary>
    Public Class CLS_ProjectPermitGroup
        Public Const TableName As String = "PERMISOS_PROYECTO_GRUPO"

        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.PassConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Clave de proyecto y si el grupo puede entrar.
        ''' </summary>
        Public Function GetProjectPermissions(GroupCode As String) As Hashtable
            Return ToHashtable(SqlHelper.ExecuteDatatable(
                "SELECT PROJECTKEY, PERMISO FROM PERMISOS_PROYECTO_GRUPO WHERE GRP_CVE = @GRP_CVE", ConnectionString, SqlParam("@GRP_CVE", GroupCode)))
        End Function

        ''' <summary>
        ''' Clave de grupo y si puede entrar al proyecto.
        ''' </summary>
        Public Function GetPermissionsByProject(ProjectKey As String) As Hashtable
            Return ToHashtable(SqlHelper.ExecuteDatatable(
                "SELECT GRP_CVE, PERMISO FROM PERMISOS_PROYECTO_GRUPO WHERE PROJECTKEY = @PROJECTKEY", ConnectionString, SqlParam("@PROJECTKEY", ProjectKey)))
        End Function

        Private Shared Function ToHashtable(Table As DataTable) As Hashtable
            Dim Result As New Hashtable
            For Each row As DataRow In Table.Rows
                Result(CStr(row(0)).Trim()) = Not IsDBNull(row(1)) AndAlso CBool(row(1))
            Next
            Return Result
        End Function

    End Class
End Namespace

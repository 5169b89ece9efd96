Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace Corp.DataLayer
    ''' <summary>
    ''' Proyectos de la central Minetra (tabla ARK_PROYECTOS de DbMinetra), con las columnas de
    ''' CHK_NET.EntityObjects.CLS_ProjectInfo.FieldName; los datos de conexión van cifrados.
    ''' </summary>
    Public NotInheritable Class CLS_Projects_DAL
        Public Const TableName As String = "ARK_PROYECTOS"

        Private Sub New()
        End Sub

        Public Shared Function GetProjects() As DataTable
            Return GetProjects(String.Empty)
        End Function

        ''' <summary>
        ''' El proyecto con ese Id (CVE_ENC).
        ''' </summary>
        Public Shared Function GetProject(IdProject As Integer) As DataTable
            Return GetProject(IdProject, [GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
        End Function

        Public Shared Function GetProject(IdProject As Integer, ConnectionString As String) As DataTable
            Return SqlHelper.ExecuteDatatable("SELECT * FROM ARK_PROYECTOS WHERE CVE_ENC = @CVE_ENC", ConnectionString, SqlParam("@CVE_ENC", IdProject))
        End Function

        ''' <summary>
        ''' Los proyectos de la licencia con ese número de serie.
        ''' </summary>
        Public Shared Function GetProjectsDbMinetra(SerialKey As String) As DataTable
            Return GetProjects("WHERE LICENSESERIAL = @LICENSESERIAL", SqlParam("@LICENSESERIAL", SerialKey))
        End Function

        Public Shared Function GetProjectByClave(Clave As String) As DataTable
            Return GetProjects("WHERE PROJECTKEY = @PROJECTKEY", SqlParam("@PROJECTKEY", Clave))
        End Function

        Private Shared Function GetProjects(Condition As String, ParamArray Parameters As SqlClient.SqlParameter()) As DataTable
            Return SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM ARK_PROYECTOS {0} ORDER BY CVE_ENC", Condition),
                [GLOBAL].CONFIG_CORP.DbMinetraConnectionString, Parameters)
        End Function

    End Class
End Namespace

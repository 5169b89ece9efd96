Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace Corp.DataLayer
    ''' <summary>
    ''' Grupos de usuarios de la central DbMinetra (tabla GRUPO).
    ''' </summary>
    Public NotInheritable Class CLS_Group_DAL

        Private Sub New()
        End Sub

        ''' <summary>
        ''' El grupo con esa clave; Nothing si no existe.
        ''' </summary>
        Public Shared Function GetGroupByCode(Code As String) As CLS_GROUP
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                "SELECT ID_GRUP AS ID, GROUP_CODE, DESCRIPCION AS GROUPNAME, LOGIC FROM GRUPO WHERE GROUP_CODE = @GROUP_CODE ORDER BY ID_GRUP",
                [GLOBAL].CONFIG_CORP.DbMinetraConnectionString, SqlParam("@GROUP_CODE", Code))
            If dt.Rows.Count = 0 Then Return Nothing
            Return CLS_GROUP.GetEntityObject(dt.Rows(0))
        End Function

    End Class
End Namespace

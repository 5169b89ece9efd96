Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess

Namespace Corp.BusinessLayer
    ''' <summary>
    ''' Acceso a la central Minetra (DbMinetra).
    ''' </summary>
    Public NotInheritable Class CLS_MinetraCorpWebService_BAL

        Private Sub New()
        End Sub

        ''' <summary>
        ''' True si la conexión a DbMinetra está configurada y la base de datos responde.
        ''' </summary>
        Public Shared Function HasConnectionDbMinetra() As Boolean
            If [GLOBAL].CONFIG_CORP Is Nothing OrElse String.IsNullOrWhiteSpace([GLOBAL].CONFIG_CORP.DbMinetraServer) Then Return False
            Return SqlHelper.VerifyDatabaseConnection([GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
        End Function

    End Class
End Namespace

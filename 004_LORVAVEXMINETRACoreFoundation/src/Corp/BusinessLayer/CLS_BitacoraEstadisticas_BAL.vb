Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Corp.BusinessLayer
    ''' <summary>
    ''' Estadísticas de uso por proyecto en la central Minetra (tabla ARK_BITACORA_ESTADISTICAS de
    ''' DbMinetra).
    ''' </summary>
    Public Class CLS_BitacoraEstadisticas_BAL
        Public Const TableName As String = "ARK_BITACORA_ESTADISTICAS"

        ''' <summary>
        ''' Registra la acción en la central cuando hay conexión con DbMinetra; sin ella no registra
        ''' nada y devuelve False.
        ''' </summary>
        Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String, FormName As String,
                                     Element As CLS_OptionTypeInfo.eMinetraElement, ProjectCode As Integer) As Boolean
            If Not CLS_MinetraCorpWebService_BAL.HasConnectionDbMinetra() Then Return False
            SqlHelper.ExecuteNonQuery(
                "INSERT INTO ARK_BITACORA_ESTADISTICAS (PROJECTCODE, LOGIN, TIPO, MENSAJE, MODULO, FORMA, ELEMENTO, FECHA) " &
                "VALUES (@PROJECTCODE, @LOGIN, @TIPO, @MENSAJE, @MODULO, @FORMA, @ELEMENTO, @FECHA)",
                [GLOBAL].CONFIG_CORP.DbMinetraConnectionString,
                SqlParam("@PROJECTCODE", ProjectCode), SqlParam("@LOGIN", User.Login), SqlParam("@TIPO", CInt(LogType)), SqlParam("@MENSAJE", LogMessage),
                SqlParam("@MODULO", [GLOBAL].SateliteProductName), SqlParam("@FORMA", FormName), SqlParam("@ELEMENTO", CInt(Element)), SqlParam("@FECHA", Now))
            Return True
        End Function

    End Class
End Namespace

Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace db
    ''' <summary>
    ''' Nombres de la tabla de bitácora y de las columnas del envío de estadísticas.
    ''' </summary>
    Public NotInheritable Class Bitacora
        Public Const TABLE_NAME As String = "BITACORA"
        Public Const ID As String = CLS_BitacoraInfo.FieldName.Id
        Public Const COLUMN_ENVIADO As String = CLS_BitacoraInfo.FieldName.Sent
    End Class
End Namespace

Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Bitácora (tabla BITACORA). Los registros quedan pendientes de envío (Enviado = 0) hasta que el
    ''' servicio de estadísticas confirma que los recibió.
    ''' </summary>
    Public Class CLS_Bitacora

        ''' <summary>
        ''' Cuántos registros pendientes se envían en cada paquete.
        ''' </summary>
        Public Const SendBatchSize As Integer = 500

        ''' <summary>
        ''' SendingLock and Sending are Shared, so every instance in the process sees one flag. The
        ''' lock makes VerifySendingStatistics check and set the flag as one step.
        ''' </summary>
        Private Shared ReadOnly SendingLock As New Object
        ''' <summary>
        ''' Sending becomes True when VerifySendingStatistics returns True and stays True until
        ''' ResetSendingStatistics runs. Any caller that received True must reset it, even after a
        ''' failure, or every later check in the process returns False. The flag is not visible to
        ''' other processes.
        ''' </summary>
        Private Shared Sending As Boolean

        ''' <summary>
        ''' Every SELECT in this class uses this one column list, so the rows match what
        ''' GetBitacora(Row) reads. EnviadoSCC is written by Insert but is not part of the list.
        ''' </summary>
        Private Const SelectColumns As String = "Id, UsrBita, TipoBita, MensBita, EstaBita, FechBita, ModuBita, FormBita, ElmtBita, VersBita, UsrNameBita, Enviado, IntentosEnvio"

        ''' <summary>
        ''' This is filled from the configuration in the constructor. GetSCCBitacora and
        ''' UpdateSCCBitacora take their own connection string parameter, which hides this property
        ''' inside those methods.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            ' When CONFIG is Nothing, ConnectionString stays Nothing and must be set before any
            ' query runs.
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        ''' <summary>
        ''' This overload leaves module, form, element and user name unset and always records the
        ''' product version. It returns the Id of the new row.
        ''' </summary>
        Public Function PushBitacora(UserId As Int32, LogType As CLS_BitacoraInfo.eType, LogMessage As String, StationName As String) As Int32
            Return Insert(New CLS_BitacoraInfo With {.UserId = UserId, .LogType = LogType, .Message = LogMessage, .StationName = StationName,
                                                     .Version = EntityObjects.CLS_ProductInfo.ProductVersion})
        End Function

        ''' <summary>
        ''' Registra lo que hizo el usuario, desde qué módulo, pantalla y elemento. Sin versión se
        ''' guarda la del producto.
        ''' </summary>
        Public Function PushBitacora(User As CLS_USUARIO, LogType As CLS_BitacoraInfo.eType, LogMessage As String, StationName As String, ModuleName As String,
                                     FormName As String, Element As CLS_OptionTypeInfo.eMinetraElement, Version As String) As Integer
            ' The user's ID and Login are copied into the entry. A Version of Nothing or "" falls
            ' back to the product version, while "2.1" would be stored as given.
            Return Insert(New CLS_BitacoraInfo With {.UserId = User.ID, .UsrNameBita = User.Login, .LogType = LogType, .Message = LogMessage,
                                                     .StationName = StationName, .ModuBita = ModuleName, .FormBita = FormName, .ElmtBita = Element,
                                                     .Version = If(String.IsNullOrEmpty(Version), EntityObjects.CLS_ProductInfo.ProductVersion, Version)})
        End Function

        Private Function Insert(Info As CLS_BitacoraInfo) As Integer
            ' Each new row starts with Enviado, IntentosEnvio and EnviadoSCC at 0, so it is
            ' pending both for the statistics batches and for GetSCCBitacora. SCOPE_IDENTITY
            ' returns the identity produced by this INSERT in this scope.
            Const Sql As String = "INSERT INTO BITACORA (UsrBita, TipoBita, MensBita, EstaBita, FechBita, ModuBita, FormBita, ElmtBita, VersBita, UsrNameBita, Enviado, IntentosEnvio, EnviadoSCC) " &
                "VALUES (@UsrBita, @TipoBita, @MensBita, @EstaBita, @FechBita, @ModuBita, @FormBita, @ElmtBita, @VersBita, @UsrNameBita, 0, 0, 0); SELECT CAST(SCOPE_IDENTITY() AS INT)"
            ' The timestamp comes from this machine's clock, not the server's. It is stored on
            ' Info, so the caller sees the same value that was saved.
            Info.CreationDate = Now
            With Info
                ' The new identity is written back into Info.Id as well as returned. A failed
                ' insert throws from ExecuteScalar, and no Id is assigned.
                .Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString,
                    SqlParam("@UsrBita", .UserId), SqlParam("@TipoBita", CInt(.LogType)), SqlParam("@MensBita", .Message), SqlParam("@EstaBita", .StationName),
                    SqlParam("@FechBita", .CreationDate), SqlParam("@ModuBita", .ModuBita), SqlParam("@FormBita", .FormBita), SqlParam("@ElmtBita", .ElmtBita),
                    SqlParam("@VersBita", .Version), SqlParam("@UsrNameBita", .UsrNameBita)))
                Return .Id
            End With
        End Function

        ''' <summary>
        ''' BETWEEN includes both ends. A FinalDate at midnight therefore takes rows stamped exactly
        ''' at midnight but none later that day.
        ''' </summary>
        Public Function GetSimpleReport(InitialDate As DateTime, FinalDate As DateTime) As DataTable
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM BITACORA WHERE FechBita BETWEEN @InitialDate AND @FinalDate ORDER BY FechBita, Id", SelectColumns), ConnectionString,
                SqlParam("@InitialDate", InitialDate), SqlParam("@FinalDate", FinalDate))
        End Function

        ''' <summary>
        ''' UserId is converted with CInt before the query runs. A non-numeric or empty string
        ''' throws, and "12.6" becomes 13.
        ''' </summary>
        Public Function GetSimpleReport(InitialDate As DateTime, FinalDate As DateTime, UserId As String) As DataTable
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM BITACORA WHERE FechBita BETWEEN @InitialDate AND @FinalDate AND UsrBita = @UsrBita ORDER BY FechBita, Id", SelectColumns), ConnectionString,
                SqlParam("@InitialDate", InitialDate), SqlParam("@FinalDate", FinalDate), SqlParam("@UsrBita", CInt(UserId)))
        End Function

        ''' <summary>
        ''' This returns True when at least one row of that type falls in the period. The message
        ''' text is not compared.
        ''' </summary>
        Public Function ExisteEnBitacora(InitialDate As DateTime, FinalDate As DateTime, TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
            Return CInt(SqlHelper.ExecuteScalar(
                "SELECT COUNT(*) FROM BITACORA WHERE FechBita BETWEEN @InitialDate AND @FinalDate AND TipoBita = @TipoBita", ConnectionString,
                SqlParam("@InitialDate", InitialDate), SqlParam("@FinalDate", FinalDate), SqlParam("@TipoBita", CInt(TipoBitacora)))) > 0
        End Function

        ''' <summary>
        ''' Los registros del periodo con ese tipo y exactamente ese mensaje.
        ''' </summary>
        Public Function GetBitacora(InitialDate As DateTime, FinalDate As DateTime, TipoBitacora As CLS_BitacoraInfo.eType, Mensaje As String) As List(Of CLS_BitacoraInfo)
            ' MensBita is compared for equality, so the result follows the column's collation
            ' rather than a substring search.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM BITACORA WHERE FechBita BETWEEN @InitialDate AND @FinalDate AND TipoBita = @TipoBita AND MensBita = @MensBita ORDER BY FechBita, Id", SelectColumns), ConnectionString,
                SqlParam("@InitialDate", InitialDate), SqlParam("@FinalDate", FinalDate), SqlParam("@TipoBita", CInt(TipoBitacora)), SqlParam("@MensBita", Mensaje))
            Dim Result As New List(Of CLS_BitacoraInfo)
            ' Each row is mapped by the DataRow overload, which keeps the FechBita, Id order of
            ' the query.
            For Each row As DataRow In dt.Rows
                Result.Add(GetBitacora(row))
            Next
            Return Result
        End Function

        ''' <summary>
        ''' The row must contain the columns named by CLS_BitacoraInfo.FieldName, as the
        ''' SelectColumns queries provide. Id is read without a DBNull check, while every other
        ''' column keeps its default when it is DBNull.
        ''' </summary>
        Public Function GetBitacora(Row As DataRow) As CLS_BitacoraInfo
            Dim Info As New CLS_BitacoraInfo
            With Info
                .Id = Row(CLS_BitacoraInfo.FieldName.Id)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.UserId)) Then .UserId = Row(CLS_BitacoraInfo.FieldName.UserId)
                ' TipoBita is stored as an integer by Insert, so it is read back through CInt.
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.LogType)) Then .LogType = CInt(Row(CLS_BitacoraInfo.FieldName.LogType))
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.Message)) Then .Message = Row(CLS_BitacoraInfo.FieldName.Message)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.StationName)) Then .StationName = Row(CLS_BitacoraInfo.FieldName.StationName)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.CreationDate)) Then .CreationDate = Row(CLS_BitacoraInfo.FieldName.CreationDate)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.ModuBita)) Then .ModuBita = Row(CLS_BitacoraInfo.FieldName.ModuBita)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.FormBita)) Then .FormBita = Row(CLS_BitacoraInfo.FieldName.FormBita)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.ElmtBita)) Then .ElmtBita = Row(CLS_BitacoraInfo.FieldName.ElmtBita)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.Version)) Then .Version = Row(CLS_BitacoraInfo.FieldName.Version)
                If Not IsDBNull(Row(CLS_BitacoraInfo.FieldName.UsrNameBita)) Then .UsrNameBita = Row(CLS_BitacoraInfo.FieldName.UsrNameBita)
            End With
            Return Info
        End Function

        ''' <summary>
        ''' Megabytes que ocupan los mensajes de los registros con más de Dias días.
        ''' </summary>
        Public Function SpaceUsed(Dias As Int32) As Single
            ' DATALENGTH counts bytes, so only the message column is measured and not whole rows.
            ' The limit is midnight of today minus Dias; for example, with Dias = 30, rows before
            ' midnight 30 days ago are counted.
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT SUM(DATALENGTH(MensBita)) FROM BITACORA WHERE FechBita < @Limit", ConnectionString, SqlParam("@Limit", Today.AddDays(-Dias)))
            ' SUM over no rows gives NULL, which is reported here as 0.
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            ' Bytes are divided by 1024 × 1024. For example, 3,145,728 bytes gives 3.0.
            Return CSng(CDbl(Value) / (1024 * 1024))
        End Function

        ''' <summary>
        ''' Borra los registros con más de Dias días.
        ''' </summary>
        Public Function CleanBitacora(Dias As Int32) As Boolean
            ' This uses the same midnight limit as SpaceUsed and deletes regardless of Enviado or
            ' EnviadoSCC. It always returns True, and errors surface as exceptions.
            SqlHelper.ExecuteNonQuery("DELETE FROM BITACORA WHERE FechBita < @Limit", ConnectionString, SqlParam("@Limit", Today.AddDays(-Dias)))
            Return True
        End Function

        ''' <summary>
        ''' Registros que aún no llegan al centro de soporte (EnviadoSCC = 0) de esa base de datos.
        ''' </summary>
        Public Function GetSCCBitacora(ConnectionString As String) As DataTable
            ' This reads from the database given by the parameter, not the property, in Id order.
            ' EnviadoSCC is filtered on but is not among the returned columns.
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM BITACORA WHERE EnviadoSCC = 0 ORDER BY Id", SelectColumns), ConnectionString)
        End Function

        Public Function UpdateSCCBitacora(Id As Integer, ConnectionString As String) As Boolean
            ' This returns True only when a row with that Id existed. The EnviadoSCC flag is
            ' independent of Enviado.
            Return SqlHelper.ExecuteNonQuery("UPDATE BITACORA SET EnviadoSCC = 1 WHERE Id = @Id", ConnectionString, SqlParam("@Id", Id)) > 0
        End Function

        ''' <summary>
        ''' True cuando hay registros pendientes y nadie más en este proceso los está enviando; en ese
        ''' caso el envío queda tomado hasta ResetSendingStatistics.
        ''' </summary>
        Public Function VerifySendingStatistics() As Boolean
            ' The pending count is queried while the lock is held, so concurrent callers wait for
            ' that query before seeing the flag.
            SyncLock SendingLock
                If Sending Then Return False
                Dim Pending As Integer = CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM BITACORA WHERE Enviado = 0", ConnectionString))
                ' With nothing pending, the flag is not taken, so no reset is needed.
                If Pending = 0 Then Return False
                Sending = True
                Return True
            End SyncLock
        End Function

        ''' <summary>
        ''' Call this after every True from VerifySendingStatistics once the batches are done or
        ''' have failed.
        ''' </summary>
        Public Sub ResetSendingStatistics()
            SyncLock SendingLock
                Sending = False
            End SyncLock
        End Sub

        ''' <summary>
        ''' El siguiente paquete de registros pendientes de envío, los más antiguos primero.
        ''' </summary>
        Public Function GetTopBitacora() As DataTable
            ' This takes up to 500 pending rows, lowest Id first. A row stays pending until its
            ' Enviado is set to 1, so rows from a failed batch come back in the next call.
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT TOP {0} {1} FROM BITACORA WHERE Enviado = 0 ORDER BY Id", SendBatchSize, SelectColumns), ConnectionString)
        End Function

        ''' <summary>
        ''' Guarda la marca de enviado de cada renglón del paquete y le suma un intento de envío.
        ''' </summary>
        Public Sub UpdateSentAttempt(dataTable As DataTable)
            ' Each row gets its own UPDATE. The Enviado value comes from the row itself, so the
            ' caller sets it before calling. A DBNull value is stored as 0, and IntentosEnvio
            ' grows by one whatever the outcome.
            For Each row As DataRow In dataTable.Rows
                SqlHelper.ExecuteNonQuery(
                    "UPDATE BITACORA SET Enviado = @Enviado, IntentosEnvio = IntentosEnvio + 1 WHERE Id = @Id", ConnectionString,
                    SqlParam("@Enviado", If(IsDBNull(row(db.Bitacora.COLUMN_ENVIADO)), 0, CInt(row(db.Bitacora.COLUMN_ENVIADO)))), SqlParam("@Id", CInt(row(db.Bitacora.ID))))
            Next
        End Sub

        ''' <summary>
        ''' Borra los registros ya enviados.
        ''' </summary>
        Public Sub CleanSent()
            ' This checks only Enviado, so rows still waiting for the support centre (EnviadoSCC =
            ' 0) are deleted too.
            SqlHelper.ExecuteNonQuery("DELETE FROM BITACORA WHERE Enviado = 1", ConnectionString)
        End Sub

    End Class
End Namespace

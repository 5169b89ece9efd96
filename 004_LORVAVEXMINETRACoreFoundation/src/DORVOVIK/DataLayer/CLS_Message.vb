Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Mensajes entre usuarios y avisos de agenda (tabla MENSAJES77 de la base de datos de
    ''' Welravia). Un mensaje nuevo tiene estado 1 y pasa a 0 al leerse; el remitente puede quitarlo
    ''' de sus enviados sin borrarlo al destinatario.
    ''' </summary>
    Public Class CLS_Message
        ''' <summary>
        ''' MSTATUS77 stores 1 for a new message and 0 once it is read. Query treats any value other
        ''' than 0 as unread, so a stored 2 comes back with IsReaded False.
        ''' </summary>
        Private Const StatusRead As Integer = 0
        Private Const StatusNew As Integer = 1

        ''' <summary>
        ''' This column list is shared by Query and the DataTable readers. MBORORI77 is not in it,
        ''' so the sender-removed flag is only used in filters and is never read back into an
        ''' object.
        ''' </summary>
        Private Const SelectColumns As String = "ID, MTIPO__77, MSTATUS77, MCVEDES77, MNOMORI77, MFHACAP77, MFHAINI77, MFHAFIN77, MMENSAJE77, MSENDER77, MCONFIRM77, " &
            "mAsunto, mUbicacion, ScheduleCode, HTMLField, MCIDCONFIRM77, MIDREF77, MFHALEC77, MFHACONF77"

        ''' <summary>
        ''' The constructor fills this from CONFIG.WelraviaConnectionString when CONFIG exists.
        ''' Otherwise it stays Nothing and must be assigned before any method runs a query.
        ''' </summary>
        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Mensajes (no avisos) sin leer del usuario.
        ''' </summary>
        Public Function GetNewMessageCount(UserId As Integer) As Integer
            ' Counts only rows addressed to UserId that are still new and are not of type Flag.
            ' GetNewFlagsCount is the same count restricted to Flag, so together the two cover
            ' every unread row for that user.
            Return CInt(SqlHelper.ExecuteScalar(
                "SELECT COUNT(*) FROM MENSAJES77 WHERE MCVEDES77 = @UserId AND MSTATUS77 = @New AND MTIPO__77 <> @Flag", ConnectionString,
                SqlParam("@UserId", UserId), SqlParam("@New", StatusNew), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag))))
        End Function

        ''' <summary>
        ''' Avisos sin leer del usuario.
        ''' </summary>
        Public Function GetNewFlagsCount(UserId As Integer) As Integer
            Return CInt(SqlHelper.ExecuteScalar(
                "SELECT COUNT(*) FROM MENSAJES77 WHERE MCVEDES77 = @UserId AND MSTATUS77 = @New AND MTIPO__77 = @Flag", ConnectionString,
                SqlParam("@UserId", UserId), SqlParam("@New", StatusNew), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag))))
        End Function

        ''' <summary>
        ''' Goes through Query, so the rows come back as CLS_MessageInfo objects in ascending ID
        ''' order rather than as a DataTable.
        ''' </summary>
        Public Function GetNewFlags(UserId As Integer) As List(Of CLS_MessageInfo)
            Return Query("MCVEDES77 = @UserId AND MSTATUS77 = @New AND MTIPO__77 = @Flag",
                SqlParam("@UserId", UserId), SqlParam("@New", StatusNew), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag)))
        End Function

        ''' <summary>
        ''' Unlike GetNewFlags, this ignores status and returns read and unread flags alike.
        ''' </summary>
        Public Function GetFlagsByUser(UserId As Integer) As List(Of CLS_MessageInfo)
            Return Query("MCVEDES77 = @UserId AND MTIPO__77 = @Flag", SqlParam("@UserId", UserId), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag)))
        End Function

        ''' <summary>
        ''' El mensaje, que queda marcado como leído (con su fecha de lectura) si era nuevo.
        ''' </summary>
        Public Function GetMessage(Id As Integer) As CLS_MessageInfo
            ' Reading has a side effect: the first call on an unread message writes status 0 and
            ' the read date, so GetNewMessageCount or GetNewFlagsCount drops by one afterwards. An
            ' unknown Id returns Nothing and writes nothing.
            Dim Found As List(Of CLS_MessageInfo) = Query("ID = @ID", SqlParam("@ID", Id))
            If Found.Count = 0 Then Return Nothing
            Dim Info As CLS_MessageInfo = Found(0)
            If Not Info.IsReaded Then
                ' The object and the row get the same Now value, so the returned ReadDate matches
                ' what is stored.
                Info.IsReaded = True
                Info.ReadDate = Now
                SqlHelper.ExecuteNonQuery(
                    "UPDATE MENSAJES77 SET MSTATUS77 = @Read, MFHALEC77 = @ReadDate WHERE ID = @ID", ConnectionString,
                    SqlParam("@Read", StatusRead), SqlParam("@ReadDate", Info.ReadDate), SqlParam("@ID", Id))
            End If
            Return Info
        End Function

        ''' <summary>
        ''' Bandeja de entrada del usuario (sin avisos), los más recientes primero.
        ''' </summary>
        Public Function GetAllMessageByUser(UserId As Integer) As DataTable
            ' Messages come newest first by MFHACAP77, and ID DESC breaks ties between messages
            ' with the same creation time.
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM MENSAJES77 WHERE MCVEDES77 = @UserId AND MTIPO__77 <> @Flag ORDER BY MFHACAP77 DESC, ID DESC", SelectColumns), ConnectionString,
                SqlParam("@UserId", UserId), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag)))
        End Function

        Public Function GetAllFlagsByUser(UserId As Integer) As DataTable
            ' Unlike the inbox, flags are ordered by their start date, earliest first, with ID
            ' breaking ties.
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM MENSAJES77 WHERE MCVEDES77 = @UserId AND MTIPO__77 = @Flag ORDER BY MFHAINI77, ID", SelectColumns), ConnectionString,
                SqlParam("@UserId", UserId), SqlParam("@Flag", CInt(CLS_MessageInfo.eMessageType.Flag)))
        End Function

        ''' <summary>
        ''' Enviados del usuario que no ha quitado de su bandeja.
        ''' </summary>
        Public Function GetAllSendedMessageByUser(SenderId As Integer) As DataTable
            ' The MBORORI77 = 0 filter hides rows the sender removed with DeleteSendedMail, while
            ' the recipient still sees them in GetAllMessageByUser.
            Return SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM MENSAJES77 WHERE MSENDER77 = @SenderId AND MBORORI77 = 0 ORDER BY MFHACAP77 DESC, ID DESC", SelectColumns), ConnectionString,
                SqlParam("@SenderId", SenderId))
        End Function

        ''' <summary>
        ''' Guarda un mensaje nuevo (sin leer, con la fecha de ahora) y devuelve su Id.
        ''' </summary>
        Public Function Insert(MessageInfo As CLS_MessageInfo) As Integer
            ' The batch inserts the row and then returns SCOPE_IDENTITY cast to INT as the scalar,
            ' which gives the new row's ID from the same scope. MBORORI77 is fixed at 0, so the
            ' message appears in the sender's sent list.
            Const Sql As String = "INSERT INTO MENSAJES77 (MTIPO__77, MSTATUS77, MCVEDES77, MNOMORI77, MFHACAP77, MFHAINI77, MFHAFIN77, MMENSAJE77, MSENDER77, MCONFIRM77, " &
                "mAsunto, mUbicacion, ScheduleCode, HTMLField, MCIDCONFIRM77, MIDREF77, MFHALEC77, MFHACONF77, MBORORI77) VALUES (@MTIPO__77, @MSTATUS77, @MCVEDES77, " &
                "@MNOMORI77, @MFHACAP77, @MFHAINI77, @MFHAFIN77, @MMENSAJE77, @MSENDER77, @MCONFIRM77, @mAsunto, @mUbicacion, @ScheduleCode, @HTMLField, @MCIDCONFIRM77, " &
                "@MIDREF77, @MFHALEC77, @MFHACONF77, 0); SELECT CAST(SCOPE_IDENTITY() AS INT)"
            ' These are set before MessageParameters runs, so the row always gets the current date
            ' and status 1, whatever the caller put in the object. The caller's object is changed
            ' as well, including its Id.
            MessageInfo.CreatedOn = Now
            MessageInfo.IsReaded = False
            MessageInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, MessageParameters(MessageInfo).ToArray()))
            Return MessageInfo.Id
        End Function

        Public Function Update(MessageInfo As CLS_MessageInfo) As Integer
            ' MBORORI77 is not in the SET list, so an update never brings a message back into, or
            ' hides it from, the sender's sent list. Returns the number of rows changed, which is
            ' 0 when no row has that ID.
            Const Sql As String = "UPDATE MENSAJES77 SET MTIPO__77 = @MTIPO__77, MSTATUS77 = @MSTATUS77, MCVEDES77 = @MCVEDES77, MNOMORI77 = @MNOMORI77, " &
                "MFHACAP77 = @MFHACAP77, MFHAINI77 = @MFHAINI77, MFHAFIN77 = @MFHAFIN77, MMENSAJE77 = @MMENSAJE77, MSENDER77 = @MSENDER77, MCONFIRM77 = @MCONFIRM77, " &
                "mAsunto = @mAsunto, mUbicacion = @mUbicacion, ScheduleCode = @ScheduleCode, HTMLField = @HTMLField, MCIDCONFIRM77 = @MCIDCONFIRM77, " &
                "MIDREF77 = @MIDREF77, MFHALEC77 = @MFHALEC77, MFHACONF77 = @MFHACONF77 WHERE ID = @ID"
            Dim Parameters As List(Of SqlParameter) = MessageParameters(MessageInfo)
            Parameters.Add(SqlParam("@ID", MessageInfo.Id))
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Builds the named parameters shared by Insert and Update, turning IsReaded back into 0 or
        ''' 1. The start, read and read-confirmation dates pass through DateOrNothing, while
        ''' FinalDate is sent as it is.
        ''' </summary>
        Private Shared Function MessageParameters(MessageInfo As CLS_MessageInfo) As List(Of SqlParameter)
            With MessageInfo
                Return New List(Of SqlParameter) From {
                    SqlParam("@MTIPO__77", CInt(.MessageType)), SqlParam("@MSTATUS77", If(.IsReaded, StatusRead, StatusNew)),
                    SqlParam("@MCVEDES77", .DestinationId), SqlParam("@MNOMORI77", .SenderName), SqlParam("@MFHACAP77", .CreatedOn),
                    SqlParam("@MFHAINI77", DateOrNothing(.InitialDate)), SqlParam("@MFHAFIN77", .FinalDate), SqlParam("@MMENSAJE77", .Message),
                    SqlParam("@MSENDER77", .SenderId), SqlParam("@MCONFIRM77", .NeedReadConfirmation), SqlParam("@mAsunto", .Asunto),
                    SqlParam("@mUbicacion", .Ubicacion), SqlParam("@ScheduleCode", .ScheduleCode), SqlParam("@HTMLField", .HTMLField),
                    SqlParam("@MCIDCONFIRM77", .IdConfirmationMessage), SqlParam("@MIDREF77", .IdReferencedMessage),
                    SqlParam("@MFHALEC77", DateOrNothing(.ReadDate)), SqlParam("@MFHACONF77", DateOrNothing(.ReadConfirmationDate))}
            End With
        End Function

        ''' <summary>
        ''' DateTime.MinValue, the default of an unset DateTime, is taken to mean "no date" and is
        ''' replaced by Nothing.
        ''' </summary>
        Private Shared Function DateOrNothing(Value As DateTime) As Object
            If Value = DateTime.MinValue Then Return Nothing
            Return Value
        End Function

        ''' <summary>
        ''' Filtra por tipo y, si vienen, destinatario y remitente.
        ''' </summary>
        Public Function FindBy(MessageInfo As CLS_MessageInfo) As List(Of CLS_MessageInfo)
            ' Type is always a filter. Each of Id, DestinationId and SenderId is added only when
            ' it is greater than 0. For example, type Flag with DestinationId 5 and SenderId 0
            ' gives "MTIPO__77 = @MTIPO__77 AND MCVEDES77 = @MCVEDES77".
            Dim Conditions As New List(Of String) From {"MTIPO__77 = @MTIPO__77"}
            Dim Parameters As New List(Of SqlParameter) From {SqlParam("@MTIPO__77", CInt(MessageInfo.MessageType))}
            If MessageInfo.Id > 0 Then Conditions.Add("ID = @ID") : Parameters.Add(SqlParam("@ID", MessageInfo.Id))
            If MessageInfo.DestinationId > 0 Then Conditions.Add("MCVEDES77 = @MCVEDES77") : Parameters.Add(SqlParam("@MCVEDES77", MessageInfo.DestinationId))
            If MessageInfo.SenderId > 0 Then Conditions.Add("MSENDER77 = @MSENDER77") : Parameters.Add(SqlParam("@MSENDER77", MessageInfo.SenderId))
            Return Query(String.Join(" AND ", Conditions), Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Removes the row for both sender and recipient, unlike DeleteSendedMail. Returns the
        ''' number of rows deleted.
        ''' </summary>
        Public Function Delete(MessageId As Integer) As Integer
            Return SqlHelper.ExecuteNonQuery("DELETE FROM MENSAJES77 WHERE ID = @ID", ConnectionString, SqlParam("@ID", MessageId))
        End Function

        ''' <summary>
        ''' Vuelve a marcar el mensaje como no leído.
        ''' </summary>
        Public Function SetNotReaded(Id As Integer) As Integer
            ' MFHALEC77 is cleared too, so the next GetMessage stamps a fresh read date and counts
            ' the message as new until then.
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE MENSAJES77 SET MSTATUS77 = @New, MFHALEC77 = NULL WHERE ID = @ID", ConnectionString, SqlParam("@New", StatusNew), SqlParam("@ID", Id))
        End Function

        ''' <summary>
        ''' Vacía la tabla de mensajes.
        ''' </summary>
        Public Sub DeleteAllMessage()
            ' There is no WHERE clause, so every user's messages and flags are removed.
            SqlHelper.ExecuteNonQuery("DELETE FROM MENSAJES77", ConnectionString)
        End Sub

        ''' <summary>
        ''' Quita el mensaje de los enviados de su remitente; el destinatario lo conserva.
        ''' </summary>
        Public Function DeleteSendedMail(Id As Integer) As Integer
            ' Only sets MBORORI77 to 1. The row stays for the recipient, and Delete is the way to
            ' remove it completely.
            Return SqlHelper.ExecuteNonQuery("UPDATE MENSAJES77 SET MBORORI77 = 1 WHERE ID = @ID", ConnectionString, SqlParam("@ID", Id))
        End Function

        ''' <summary>
        ''' Condition is placed as text after WHERE and must use column names from SelectColumns;
        ''' values go only through Parameters. Results come in ascending ID order, and the list is
        ''' empty when nothing matches.
        ''' </summary>
        Private Function Query(Condition As String, ParamArray Parameters As SqlParameter()) As List(Of CLS_MessageInfo)
            Dim Result As New List(Of CLS_MessageInfo)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM MENSAJES77 WHERE {1} ORDER BY ID", SelectColumns, Condition), ConnectionString, Parameters)
            For Each row As DataRow In dt.Rows
                Dim Info As New CLS_MessageInfo
                With Info
                    .Id = row(CLS_MessageInfo.FieldName.Id)
                    ' Every column after ID is checked for DBNull; when a column is null, its
                    ' property keeps the default it has in a new CLS_MessageInfo.
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.Type)) Then .MessageType = CInt(row(CLS_MessageInfo.FieldName.Type))
                    ' Status 0 means read, and any other non-null value leaves IsReaded False.
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.Status)) Then .IsReaded = (CInt(row(CLS_MessageInfo.FieldName.Status)) = StatusRead)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.DestinationId)) Then .DestinationId = row(CLS_MessageInfo.FieldName.DestinationId)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.SenderName)) Then .SenderName = row(CLS_MessageInfo.FieldName.SenderName)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.CreationDate)) Then .CreatedOn = row(CLS_MessageInfo.FieldName.CreationDate)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.InitialDate)) Then .InitialDate = row(CLS_MessageInfo.FieldName.InitialDate)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.FinalDate)) Then .FinalDate = row(CLS_MessageInfo.FieldName.FinalDate)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.Message)) Then .Message = row(CLS_MessageInfo.FieldName.Message)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.SenderId)) Then .SenderId = row(CLS_MessageInfo.FieldName.SenderId)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.RequireConfirmation)) Then .NeedReadConfirmation = CBool(row(CLS_MessageInfo.FieldName.RequireConfirmation))
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.Asunto)) Then .Asunto = row(CLS_MessageInfo.FieldName.Asunto)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.Ubicacion)) Then .Ubicacion = row(CLS_MessageInfo.FieldName.Ubicacion)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.ScheduleCode)) Then .ScheduleCode = row(CLS_MessageInfo.FieldName.ScheduleCode)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.HTMLField)) Then .HTMLField = row(CLS_MessageInfo.FieldName.HTMLField)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.IdConfirmationMessage)) Then .IdConfirmationMessage = row(CLS_MessageInfo.FieldName.IdConfirmationMessage)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.IdReferencedMessage)) Then .IdReferencedMessage = row(CLS_MessageInfo.FieldName.IdReferencedMessage)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.ReadDate)) Then .ReadDate = row(CLS_MessageInfo.FieldName.ReadDate)
                    If Not IsDBNull(row(CLS_MessageInfo.FieldName.ReadConfirmationDate)) Then .ReadConfirmationDate = row(CLS_MessageInfo.FieldName.ReadConfirmationDate)
                End With
                Result.Add(Info)
            Next
            Return Result
        End Function

    End Class
End Namespace

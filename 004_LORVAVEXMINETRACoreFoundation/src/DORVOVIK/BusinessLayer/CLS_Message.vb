' Wraps a data-layer message object that the constructor creates, and routes reads, deletes and
' saves of messages and flags to it. ConnectionString is stored on that object, so set it before
' any data call. Save runs ConfigurationIsValid first, then inserts or updates, and may run a
' second update for read confirmations. SendNotificationEmail looks up the recipient through
' CLS_User on the same connection string and mails the flag through CLS_Email. SendByMail sends ad
' hoc mail through CLS_Email without touching the database.
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects
Imports System.Security.Cryptography
Imports LORVAVEX.EVRERA.BusinessLayer
Imports System.Drawing

Namespace DORVOVIK.BusinessLayer


    Public Class CLS_Message
        ''' <summary>
        ''' The data-layer instance owned by this object; every data method below forwards to it.
        ''' </summary>
        Private _DL As DataLayer.CLS_Message

        Private Property DL As DataLayer.CLS_Message
            Get
                Return _DL
            End Get
            Set(value As DataLayer.CLS_Message)
                _DL = value
            End Set
        End Property

        Public Sub New()
            DL = New DataLayer.CLS_Message()
        End Sub

        ''' <summary>
        ''' The value is stored on the data-layer object, not here. SendNotificationEmail copies it
        ''' into the CLS_User it creates, so user lookups hit the same database as message queries.
        ''' </summary>
        Public Shadows Property ConnectionString() As String
            Get
                Return DL.ConnectionString
            End Get
            Set(value As String)
                DL.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' This method and the other query, delete and status methods in this class pass their
        ''' arguments straight to the data layer and return its result unchanged; any filtering,
        ''' counting or table shaping happens there.
        ''' </summary>
        Public Function GetNewMessageCount(UserId As Integer) As Integer
            Return DL.GetNewMessageCount(UserId)
        End Function

        Public Function GetNewFlagsCount(UserId As Integer) As Integer
            Return DL.GetNewFlagsCount(UserId)
        End Function

        Public Function GetNewFlags(UserId As Integer) As List(Of CLS_MessageInfo)
            Return DL.GetNewFlags(UserId)
        End Function

        Public Function GetMessage(Id As Integer) As CLS_MessageInfo
            Return DL.GetMessage(Id)
        End Function

        Public Function GetAllMessageByUser(UserId As Integer) As DataTable
            Return DL.GetAllMessageByUser(UserId)
        End Function

        Public Function GetAllFlagsByUser(UserId As Integer) As DataTable
            Return DL.GetAllFlagsByUser(UserId)
        End Function

        ''' <summary>
        ''' Returns the new id after an insert and the existing Id after an update. A null argument
        ''' throws. Invalid data never reaches the data layer, because ConfigurationIsValid throws
        ''' instead of returning False. If an insert yields an id of 0 or less, execution falls off
        ''' the end and the default 0 is returned.
        ''' </summary>
        Public Function Save(MessageInfo As CLS_MessageInfo) As Integer
            If MessageInfo IsNot Nothing Then
                If ConfigurationIsValid(MessageInfo) Then
                    If MessageInfo.Id = 0 Then
                        Dim InsertedId As Integer = DL.Insert(MessageInfo)
                        If InsertedId > 0 Then
                            ' A message that needs a read confirmation points to itself. The id
                            ' exists only after the insert, so it is written back in a second
                            ' update; for example, an insert returning 42 sets both Id and
                            ' IdConfirmationMessage to 42.
                            If MessageInfo.NeedReadConfirmation Then
                                MessageInfo.Id = InsertedId
                                MessageInfo.IdConfirmationMessage = InsertedId
                                DL.Update(MessageInfo)
                            End If
                            Return InsertedId
                        End If
                    Else
                        ' The update's return value is ignored; the caller gets back the Id it
                        ' passed in.
                        DL.Update(MessageInfo)
                        Return MessageInfo.Id
                    End If
                End If
            Else
                Throw New Exception("CLS_MessageBL.Save: El objeto MessageInfo es nulo.")
            End If
        End Function

#Region "Flags"
        ''' <summary>
        ''' Returns True only when the destination user exists, has an address that CLS_Email
        ''' accepts and has UseMail set. Every other path, including DestinationId of 0 or less,
        ''' falls off the end and returns False. A null FlagInfo throws ArgumentNullException; a
        ''' null configuration throws a plain Exception.
        ''' </summary>
        Public Function SendNotificationEmail(FlagInfo As CLS_MessageInfo, WelraviaConfigurationInfo As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_WelraviaConfigurationInfo) As Boolean
            If FlagInfo Is Nothing Then
                Throw New ArgumentNullException("CLS_Message.SendNotificationEmail: El parámetro FlagInfo no puede ser nulo")
            End If

            If WelraviaConfigurationInfo Is Nothing Then
                Throw New Exception("CLS_Message.SendNotificationEmail: El ConfigurationInfo no puede ser nulo.")
            End If

            If FlagInfo.DestinationId > 0 Then
                Dim UserInfo As CLS_UserInfo = (New CLS_User() With {.ConnectionString = ConnectionString}).GetEntityObject(FlagInfo.DestinationId)
                With UserInfo
                    If UserInfo IsNot Nothing Then
                        If CLS_Email.IsValidEmailAddress(.Email) AndAlso .UseMail Then
                            ' SmtpLogin appears twice in the argument list: once with the
                            ' credentials and again in the slot after SmtpSSL. The flag's schedule
                            ' code, subject, body, dates and location fill the remaining
                            ' arguments.
                            CLS_Email.SendNotificationEmail(WelraviaConfigurationInfo.SmtpServer, WelraviaConfigurationInfo.SmtpPort, WelraviaConfigurationInfo.SmtpLogin, WelraviaConfigurationInfo.SmtpPass, WelraviaConfigurationInfo.SmtpSSL, WelraviaConfigurationInfo.SmtpLogin, .Email, FlagInfo.ScheduleCode, FlagInfo.Asunto, FlagInfo.Message, FlagInfo.InitialDate, FlagInfo.FinalDate, FlagInfo.Ubicacion)
                            Return True
                        End If
                    End If
                End With

            End If
        End Function
#End Region

#Region "Mensajes"
        Public Function FindBy(MessageInfo As CLS_MessageInfo) As List(Of CLS_MessageInfo)
            Return DL.FindBy(MessageInfo)
        End Function

        ''' <summary>
        ''' Returns True or throws; it never returns False. It can also change the caller's object,
        ''' since a reversed flag date range is repaired rather than rejected. A rule is added for
        ''' each message type: mail needs HTMLField and Asunto, other types need Message, and every
        ''' type needs a positive DestinationId and SenderId plus a SenderName.
        ''' </summary>
        Public Function ConfigurationIsValid(MessageInfo As CLS_MessageInfo) As Boolean
            Try
                If MessageInfo IsNot Nothing Then
                    With MessageInfo
                        If .DestinationId <= 0 Then
                            Throw New Exception("CLS_Message.ConfigurationIsValid: Debe seleccionar el usuario al cual desea enviarle el mensaje(destinatario).")
                        End If

                        ' The literal 0 is eMessageType.Mail, the first implicit enum value, so
                        ' reordering the enum would change which fields are required.
                        If .MessageType = 0 Then ' correo electronico
                            If String.IsNullOrEmpty(.HTMLField) Then
                                Throw New Exception("CLS_Message.ConfigurationIsValid: El campo 'Mensaje' no puede estar vacío. (1)")
                            End If
                            If String.IsNullOrEmpty(.Asunto) Then
                                Throw New Exception("CLS_Message.ConfigurationIsValid: Debe especificar el asunto del mensaje.")
                            End If
                        Else
                            If String.IsNullOrEmpty(.Message) Then
                                Throw New Exception("CLS_Message.ConfigurationIsValid: El campo 'Mensaje' no puede estar vacío. (2)")
                            End If
                        End If

                        If .SenderId <= 0 Then
                            Throw New Exception("CLS_Message.ConfigurationIsValid: La propiedad SenderId contiene un valor incorrecto.")
                        End If

                        If String.IsNullOrEmpty(.SenderName) Then
                            Throw New Exception("CLS_Message.ConfigurationIsValid: Debe especificar el nombre del remitente (SenderName).")
                        End If

                        ' For flags, both dates must not be earlier than the cutoff built here. An
                        ' unset FinalDate still passes, because its getter returns now plus 30
                        ' minutes instead of MinValue; an unset InitialDate stays MinValue and is
                        ' rejected.
                        If .MessageType = CLS_MessageInfo.eMessageType.Flag Then
                            If .InitialDate < New Date(1950, 1, 1) Then
                                Throw New Exception("CLS_Message.ConfigurationIsValid: La fecha inicial de la actividad no es valida.")
                            End If

                            If .FinalDate < New Date(1950, 1, 1) Then
                                Throw New Exception("CLS_Message.ConfigurationIsValid: La fecha final de la actividad no es valida.")
                            End If

                            ' A start after the end is repaired in place: with a start of 10:00
                            ' and an end of 09:00, FinalDate becomes 10:30.
                            If .InitialDate > .FinalDate Then
                                .FinalDate = .InitialDate.AddMinutes(30)
                            End If

                        End If
                    End With
                    Return True
                Else
                    Throw New Exception("CLS_Message.ConfigurationIsValid: SmtpConfigurationInfo es nulo.")
                End If
            Catch ex As Exception
                ' Every failure, including the exceptions thrown above, is written to the console
                ' and rethrown as a plain Exception. The method prefix is added again, so those
                ' messages carry it twice.
                Dim _Msg As String = String.Format("CLS_Message.ConfigurationIsValid: {0}", ex.Message)
                Console.WriteLine(_Msg)
                Throw New Exception(_Msg)
            End Try
        End Function

        Public Function Delete(MessageId As Integer) As Integer
            Return DL.Delete(MessageId)
        End Function
#End Region

#Region "Flags"
        Public Function GetFlagsByUser(UserId As Integer) As List(Of EntityObjects.CLS_MessageInfo)
            Return DL.GetFlagsByUser(UserId)
        End Function
#End Region

        Public Function GetAllSendedMessageByUser(SenderId As Integer) As DataTable
            Return DL.GetAllSendedMessageByUser(SenderId)
        End Function

        Public Function SetNotReaded(Id As Integer) As Integer
            Return DL.SetNotReaded(Id)
        End Function

        Public Sub DeleteAllMessage()
            DL.DeleteAllMessage()
        End Sub

        Public Function DeleteSendedMail(Id As Integer) As Integer
            Return DL.DeleteSendedMail(Id)
        End Function

        ''' <summary>
        ''' The port arrives as a string and is converted with CInt, so a non-numeric value throws
        ''' before any send. Returns True when the send completes. Any failure is rethrown as a
        ''' plain Exception that keeps only the original message, so this method never returns
        ''' False.
        ''' </summary>
        Public Function SendByMail(SmtpServer As String, SmtpPort As String, SmtpLogin As String, SmtpPass As String, StrFrom As String, DisplayNameFrom As String, StrTo As List(Of String), StrSubject As String, StrMessage As String,
                                   HighPriority As Boolean, UseHTML As Boolean, AttachFileList As List(Of String), EnableSSL As Boolean) As Boolean

            Try
                CLS_Email.SendEmailMessage(SmtpServer, CInt(SmtpPort), SmtpLogin, SmtpPass, StrFrom, DisplayNameFrom, StrTo, StrSubject, StrMessage, HighPriority, UseHTML, AttachFileList, EnableSSL)
                Return True
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try

        End Function

    End Class

End Namespace

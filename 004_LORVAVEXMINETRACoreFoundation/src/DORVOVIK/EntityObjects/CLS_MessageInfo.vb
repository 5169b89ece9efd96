' Carries one message, flag or mail record between the business and data layers. It holds display
' helpers, the type enum, column-name constants for the messages table, and date properties with
' fallbacks that the validation in CLS_Message relies on. CLS_MessageFilter holds the type,
' destination and sender values used to select messages.
Imports System.ComponentModel

Namespace DORVOVIK.EntityObjects
    Public Class CLS_MessageInfo

        ''' <summary>
        ''' New instances default to the Message type, so validation requires the Message field
        ''' unless the type is changed.
        ''' </summary>
        Public Sub New()
            MessageType = eMessageType.Message
        End Sub

#Region "Propiedades de sólo lectura"

        Public ReadOnly Property CreatedOnStr() As String
            Get
                Return CreatedOn.ToString("dd/MM/yyyy")
            End Get
        End Property

        ''' <summary>
        ''' The numeric cases match the implicit enum values: 0 is Mail, 1 is Flag, 2 is Message.
        ''' </summary>
        Public ReadOnly Property MessageTypeText() As String
            Get
                Select Case MessageType
                    Case 0
                        Return "Correo electrónico"
                    Case 1
                        Return "Aviso en horario"
                    Case 2
                        Return "Mensaje"
                    Case Else
                        Return "Desconocido"
                End Select
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Values are implicit: Mail=0, Flag=1, Message=2. MessageTypeText and
        ''' CLS_Message.ConfigurationIsValid compare against these numbers directly, so reordering
        ''' the members changes their behavior.
        ''' </summary>
        Public Enum eMessageType
            Mail
            Flag
            Message
        End Enum

        ''' <summary>
        ''' Columnas de la tabla de mensajes (MENSAJES77). El estado guarda 0 para leído y 1 para nuevo.
        ''' </summary>
        Public Class FieldName
            Public Const TableName As String = "MENSAJES77"
            Public Const Id As String = "ID"
            Public Const Type As String = "MTIPO__77"
            Public Const Status As String = "MSTATUS77"
            Public Const DestinationId As String = "MCVEDES77"
            Public Const SenderName As String = "MNOMORI77"
            Public Const CreationDate As String = "MFHACAP77"
            Public Const InitialDate As String = "MFHAINI77"
            Public Const FinalDate As String = "MFHAFIN77"
            Public Const Message As String = "MMENSAJE77"
            Public Const SenderId As String = "MSENDER77"
            Public Const RequireConfirmation As String = "MCONFIRM77"
            Public Const Asunto As String = "mAsunto"
            Public Const Ubicacion As String = "mUbicacion"
            Public Const ScheduleCode As String = "ScheduleCode"
            Public Const HTMLField As String = "HTMLField"
            Public Const IdConfirmationMessage As String = "MCIDCONFIRM77"
            Public Const IdReferencedMessage As String = "MIDREF77"
            Public Const ReadDate As String = "MFHALEC77"
            Public Const ReadConfirmationDate As String = "MFHACONF77"
            Public Const DeletedBySender As String = "MBORORI77"
        End Class


        ''' <summary>
        ''' InitialDate has no fallback; when unset it stays at MinValue.
        ''' </summary>
        Private _initialdate As DateTime

        Public Property InitialDate As Date
            Get
                Return _initialdate
            End Get
            Set(value As Date)
                _initialdate = value

            End Set
        End Property
        Private _finaldate As DateTime

        ''' <summary>
        ''' When no final date is stored, the getter computes now plus 30 minutes on each read, so a
        ''' read at 14:00 gives 14:30 and a later read gives a later value.
        ''' </summary>
        Public Property FinalDate As Date
            Get
                If Not _finaldate = DateTime.MinValue Then
                    Return _finaldate
                Else
                    Return DateTime.Now.AddMinutes(30)
                End If
            End Get
            Set(value As Date)
                ' The first assignment is always overwritten by the branch below. Assigning
                ' MinValue stores now plus 30 minutes, fixed at the time of the assignment.
                _finaldate = value
                If Not value = DateTime.MinValue Then
                    _finaldate = value
                Else
                    _finaldate = DateTime.Now.AddMinutes(30)
                End If
            End Set
        End Property
        Public Property Ubicacion As String

        Public Property ScheduleCode As String
        Public Property Asunto As String
        Public Property Id() As Int32
        <Description("Identificador del usuario que recibe el mensaje.")>
        Public Property DestinationId() As Int32
        Public Property SenderId() As Int32
        Public Property IdReferencedMessage() As Int32
        Public Property SenderName() As String
        <Description("Nombre del destinatario del mensaje.")>
        Public Property DestinationName() As String
        Public Property MessageType() As eMessageType
        Public Property IsReaded() As Boolean
        Public Property ReadDate() As DateTime
        Public Property CreatedOn() As DateTime
        Public Property HTMLField() As String
        Public Property Message() As String
        Public Property NeedReadConfirmation() As Boolean
        Public Property ReadConfirmationDate() As DateTime
        Public Property IdConfirmationMessage() As Integer
    End Class

    ''' <summary>
    ''' MessageType starts as Message unless the caller sets another type.
    ''' </summary>
    Public Class CLS_MessageFilter
        Public Property MessageType() As CLS_MessageInfo.eMessageType = CLS_MessageInfo.eMessageType.Message
        Public Property DestinationId() As Int32
        Public Property SenderId() As Int32
    End Class

End Namespace

' Holds one schedule appointment: its dates and time of day, activity and subactivity type names,
' assigned user and supervisors, up to three help entries with their ids, a status, and display
' options such as all-day, location and percent complete. FieldName gives the column for each
' property, and eStatus gives the numbers behind StatusId. A new instance takes its assigned user
' and supervisor from the current global login and its start date from today at midnight.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ScheduleAppointmentInfo

#Region "Properties"
    'Basic Properties
    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const CreationDate As String = "fha_alta"
        Public Const ActivityTypeName As String = "TipoActividad"
        Public Const Comment As String = "Comentario"
        Public Const AssignedUser As String = "UsuarioAsignado"
        Public Const Supervisor As String = "Supervisor"
        Public Const Help1 As String = "Ayuda1"
        Public Const HelpId1 As String = "IdHelp1"
        Public Const Help2 As String = "Ayuda2"
        Public Const HelpId2 As String = "IdHelp2"
        Public Const Help3 As String = "Ayuda3"
        Public Const HelpId3 As String = "IdHelp3"
        Public Const SubActivityTypeName As String = "SubTipoAct"
        Public Const HighPriority As String = "AltaPrioridad"
        Public Const ModificationDate As String = "FechaCambio"
        Public Const StartDate As String = "FechaInicio"
        Public Const ReprogDate As String = "FechaReprog"
        Public Const EstimatedDate As String = "FechaEstimada"
        Public Const OriginalDate As String = "FechaOriginal"
        Public Const EndDate As String = "FechaTerminacion"
        Public Const CancelationDate As String = "FechaCancelacion"
        Public Const StartHour As String = "HoraInicio"
        Public Const StartMinutes As String = "MinutosInicio"
        Public Const StatusId As String = "Estatus"
        Public Const ScheduleConfigCode As String = "ScheduleConfigCode"
        Public Const Notify As String = "Notify"
        Public Const Resultado As String = "NoUsado1"
        Public Const Supervisor2 As String = "Supervisor2"
        Public Const AsignadoPor As String = "AsignadoPor"
        Public Const Meta As String = "Meta"
        Public Const Enterado As String = "Enterado"
        Public Const AllDay As String = "AllDay"
        Public Const Location As String = "Location"
        Public Const PercentComplete As String = "PercentComplete"
        Public Const ReminderInfo As String = "ReminderInfo"
        Public Const Type As String = "Type"
    End Class

    ''' <summary>
    ''' This is a protected backing field, so derived classes can set the id directly. It is a Long,
    ''' unlike the Integer ids of the other info classes.
    ''' </summary>
    Protected m_Id As Long
    Public Property Id() As Long
        Get
            Return Me.m_Id
        End Get
        Set(ByVal value As Long)
            Me.m_Id = value
        End Set
    End Property
    Public Property CreationDate() As Date
    Public Property ActivityTypeName() As String = String.Empty
    Public Property Comment() As String = String.Empty
    ''' <summary>
    ''' The initializer reads the global user's Login each time an instance is constructed, so it
    ''' takes whoever is current at that moment; Supervisor below does the same.
    ''' </summary>
    Public Property AssignedUser() As String = LORVAVEX.EVRERA.GLOBAL.gUsuario.Login
    Public Property Supervisor() As String = LORVAVEX.EVRERA.GLOBAL.gUsuario.Login
    Public Property Help1() As String = String.Empty
    Public Property HelpId1() As Integer
    Public Property Help2() As String = String.Empty
    Public Property HelpId2() As Integer
    Public Property Help3() As String = String.Empty
    Public Property HelpId3() As Integer

    Public Property SubActivityTypeName() As String = String.Empty
    Public Property HighPriority() As String = "--"
    ''' <summary>
    ''' This is captured as the current date and time when the instance is built.
    ''' </summary>
    Public Property ModificationDate() As Date = Now
    ''' <summary>
    ''' This keeps today's date and cuts the time to 00:00:00. For example, an instance built at
    ''' 14:35 gets that same day at 00:00.
    ''' </summary>
    Public Property StartDate() As Date = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
    ''' <summary>
    ''' ReprogDate through CancelationDate have no initializer, so they stay at Date.MinValue until
    ''' they are set.
    ''' </summary>
    Public Property ReprogDate() As Date
    Public Property EstimatedDate() As Date
    Public Property OriginalDate() As Date
    Public Property EndDate() As Date
    Public Property CancelationDate() As Date
    ''' <summary>
    ''' The time of day is stored here and in StartMinute, apart from StartDate, which by default
    ''' holds only the day.
    ''' </summary>
    Public Property StartHour() As Integer
    Public Property StartMinute() As Integer
    ''' <summary>
    ''' With no initializer, this starts at eStatus.New, which is 0.
    ''' </summary>
    Public Property StatusId() As eStatus
    ''' <summary>
    ''' ScheduleConfigCode through Enterado have no initializers, so these strings start as Nothing
    ''' rather than empty like the strings above.
    ''' </summary>
    Public Property ScheduleConfigCode() As String
    Public Property Notify() As Boolean
    Public Property Resultado() As String
    Public Property Supervisor2() As String
    Public Property AsignadoPor() As String
    Public Property Meta() As String
    Public Property Enterado() As String
    Public Property AllDay() As Boolean = False
    Public Property Location() As String = String.Empty
    Public Property PercentComplete() As Integer = 0
    Public Property ReminderInfo() As String = String.Empty
    Public Property Type() As Integer = 0

    ''' <summary>
    ''' The explicit values 0 to 4 fix the number behind each status, so changing one changes what
    ''' StatusId holds for that same state.
    ''' </summary>
    Public Enum eStatus
        [New] = 0
        Programmed = 1
        InCurse = 2
        Finished = 3
        Cancelled = 4
    End Enum

#End Region

End Class
End Namespace

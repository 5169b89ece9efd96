Namespace eBOOK.EntityObjects.InternalBooks
''' <summary>
''' Esquema de la tabla de configuracion de la repreentacion grafica
''' </summary>
''' <remarks></remarks>
Public Class CLS_eSchedulesConfig_Info

#Region "Types Enums"

    ''' <summary>
    ''' Values are set explicitly, so any stored integer keeps its meaning. Reordering or
    ''' renumbering members would change how saved settings are read. The Description text is the
    ''' Spanish label shown for each option.
    ''' </summary>
    Public Enum eDateType
        <System.ComponentModel.Description("Intervalo")>
        INTERVAL = 0
        <System.ComponentModel.Description("Solicitar parámetro")>
        PARAMETER = 1
        <System.ComponentModel.Description("Campo de book")>
        BOOKFIELD = 2
    End Enum

    ''' <summary>
    ''' CURRENT_DATE and SPECIFIC_DATE pick a date directly. DAYS through YEARS are units that go
    ''' with an IntervalValue.
    ''' </summary>
    Public Enum eIntervalType
        <System.ComponentModel.Description("Fecha actual")>
        CURRENT_DATE = 0
        <System.ComponentModel.Description("Fecha específica")>
        SPECIFIC_DATE = 1
        <System.ComponentModel.Description("Días")>
        DAYS = 2
        <System.ComponentModel.Description("Semanas")>
        WEEKS = 3
        <System.ComponentModel.Description("Meses")>
        MONTHS = 4
        <System.ComponentModel.Description("Años")>
        YEARS = 5
    End Enum

    ''' <summary>
    ''' NONE is 0, so an unset eFilterSection means no section.
    ''' </summary>
    Public Enum eFilterSection
        NONE = 0
        APPOINTMENT = 1
        RESOURCE = 2
    End Enum

    ''' <summary>
    ''' Key names for the configuration fields, grouped by the section they describe. Changing a
    ''' string changes the key that is written and looked up, not just a label.
    ''' </summary>
    Public Class FieldName
        ''' <summary>
        ''' This is the only constant with an explicit type, and its text ("NUM_DOC") differs from
        ''' the constant name. Every other constant's text equals its name, except
        ''' AptEndDateTimeOfDay.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Code = "Code"
        Public Const Name = "Name"
        Public Const Description = "Description"
        Public Const OutOfInterval = "OutOfInterval"
        Public Const AptStartDateTimeOfDay = "AptStartDateTimeOfDay"
        Public Const AptEndDateTimeOfDay = "StartDateTimeOfDay"
        Public Const AptFilterId = "AptFilterId"
        Public Const ResFilterId = "ResFilterId"
        Public Const FlyoutHtmlText = "FlyoutHtmlText"
        Public Const RefreshDataTime = "RefreshDataTime"
        Public Const AddProcessId = "AddProcessId"
        Public Const EditProcessId = "EditProcessId"
        Public Const DeleteProcessId = "DeleteProcessId"
        '------------ StartDate info ----------------
        Public Const StartDateType = "StartDateType"
        Public Const StartDate = "StartDate"
        Public Const StartDateBookName = "StartDateBookName"
        Public Const StartDateFieldName = "StartDateFieldName"
        Public Const StartDateId = "StartDateId"
        Public Const StartDateIntervalType = "StartDateIntervalType"
        Public Const StartDateIntervalValue = "StartDateIntervalValue"
        Public Const StartDateExclude = "StartDateExclude"
        '------------ EndDate info ----------------
        Public Const EndDateType = "EndDateType"
        Public Const EndDate = "EndDate"
        Public Const EndDateBookName = "EndDateBookName"
        Public Const EndDateFieldName = "EndDateFieldName"
        Public Const EndDateId = "EndDateId"
        Public Const EndDateIntervalType = "EndDateIntervalType"
        Public Const EndDateIntervalValue = "EndDateIntervalValue"
        Public Const EndDateExclude = "EndDateExclude"
        '------------ Appointment mapping---------
        Public Const AptDataSource = "AptDataSource"
        Public Const AptId = "AptId"
        Public Const AptSubject = "AptSubject"
        Public Const AptDescription = "AptDescription"
        Public Const AptEnd = "AptEnd"
        Public Const AptStart = "AptStart"
        Public Const AptAllDay = "AptAllDay"
        Public Const AptLabel = "AptLabel"
        Public Const AptStatus = "AptStatus"
        Public Const AptLocation = "AptLocation"
        Public Const AptResourceId = "AptResourceId"
        '------------ Appointment status mapping---------
        Public Const AptStaDataSource = "AptStaDataSource"
        Public Const AptStaId = "AptStaId"
        Public Const AptStaDisplayName = "AptStaDisplayName"
        Public Const AptStaColor = "AptStaColor"
        '------------ Appointment label mapping---------
        Public Const AptLblDataSource = "AptLblDataSource"
        Public Const AptLblId = "AptLblId"
        Public Const AptLblDisplayName = "AptLblDisplayName"
        Public Const AptLblColor = "AptLblColor"
        '------------ Resource mapping---------
        Public Const ResDataSource = "ResDataSource"
        Public Const ResId = "ResId"
        Public Const ResDisplayName = "ResDisplayName"
        Public Const ResParentId = "ResParentId"
        Public Const ResStatusId = "ResStatusId"
        Public Const ResImage = "ResImage"
        '------------ Resource status mapping---------
        Public Const ResStaDataSource = "ResStaDataSource"
        Public Const ResStaId = "ResStaId"
        Public Const ResStaDisplayName = "ResStaDisplayName"
        Public Const ResStaColor = "ResStaColor"
        Public Const ResStaImage = "ResStaImage"
    End Class

#End Region

#Region "Types"
    ''' <summary>
    ''' Permite defnir campos de los json que sean obligatorios
    ''' </summary>
    ''' <remarks></remarks>
    <AttributeUsage(AttributeTargets.All)>
    Public Class Mandatory
        Inherits Attribute
        ''' <summary>
        ''' Asigna o define si el campo del json es obligatorio
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Readonly Property Value As Boolean
        ''' <summary>
        ''' The flag is fixed when the attribute is applied. Mandatory(False) still attaches the
        ''' attribute, so readers must check Value rather than only test whether the attribute is
        ''' present.
        ''' </summary>
        Public Sub New(ByVal Value As Boolean)
            Me.Value = Value
        End Sub
    End Class

    ''' <summary>
    ''' Permite definir el tipo de datos del campo del .json especificado
    ''' </summary>
    ''' <remarks></remarks>
    <AttributeUsage(AttributeTargets.All)>
    Public Class FieldType
        Inherits Attribute
        ''' <summary>
        ''' Asigna o define el tipo de datos del campo del JSON
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Readonly Property Value As Type
        ''' <summary>
        ''' The type is fixed when the attribute is applied. It describes the values of the mapped
        ''' field, not the String property that carries the field name.
        ''' </summary>
        Public Sub New(ByVal Value As Type)
            Me.Value = Value
        End Sub
    End Class


#End Region

#Region "Properties general"
    ''' <summary>
    ''' Asigna o regresa el Id
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Id")>
    Public Property Id As Integer
    ''' <summary>
    ''' Asigna o regresa el código
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Clave")>
    Public Property Code As String
    ''' <summary>
    ''' Asigna o regresa el Nombre
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Nombre")>
    Public Property Name As String
    ''' <summary>
    ''' Asigna o regresa la description
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Descripción")>
    Public Property Description As String
    ''' <summary>
    ''' Permite determinar si los registros que se cargarán en el plano web serán o no dentro o fuera de un intervalo definido
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Fuera de intervalo")>
    Public Property OutOfInterval As Boolean
    ''' <summary>
    ''' Determina el origen de datos local o remoto de las actividades
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Origen de datos de catividades")>
    Public Property AppointmentDataSource As String
        Get
            ' Never returns Nothing. Null, empty and whitespace-only values all read back as
            ' String.Empty, so callers can test with a plain empty-string comparison.
            Return If(String.IsNullOrWhiteSpace(_AppointmentDataSource), String.Empty, _AppointmentDataSource)
        End Get
        Set(value As String)
            ' Whitespace-only input such as "   " is stored as String.Empty, so a blank entry and
            ' an unset one look the same.
            _AppointmentDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property
    Private _AppointmentDataSource As String
    ''' <summary>
    ''' Determina el origen de datos local o remoto del estatus de las actividades
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Origen de datos de estatus")>
    Public Property AppointmentStatusDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(_AppointmentStatusDataSource), String.Empty, _AppointmentStatusDataSource)
        End Get
        Set(value As String)
            _AppointmentStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property
    Private _AppointmentStatusDataSource As String
    ''' <summary>
    ''' Determina el origen de datos local o remoto de las etiquetas de las actividades
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Origen de datos de estiquetas")>
    Public Property AppointmentLabelDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(_AppointmentLabelDataSource), String.Empty, _AppointmentLabelDataSource)
        End Get
        Set(value As String)
            _AppointmentLabelDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property
    Private _AppointmentLabelDataSource As String
    ''' <summary>
    ''' Determina el origen de datos local o remoto de las recursos
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Origen de datos de recursos")>
    Public Property ResourceDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(_ResourceDataSource), String.Empty, _ResourceDataSource)
        End Get
        Set(value As String)
            _ResourceDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property
    Private _ResourceDataSource As String
    ''' <summary>
    ''' Determina el origen de datos local o remoto del estatus de los recursos
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Origen de datos de estatus de recursos")>
    Public Property ResourceStatusDataSource As String
        Get
            Return If(String.IsNullOrWhiteSpace(_ResourceStatusDataSource), String.Empty, _ResourceStatusDataSource)
        End Get
        Set(value As String)
            _ResourceStatusDataSource = If(String.IsNullOrWhiteSpace(value), String.Empty, value)
        End Set
    End Property
    Private _ResourceStatusDataSource As String
    ''' <summary>
    ''' Asigna o regresa la Hora Inicial default
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Hora inicial default")>
    Public Property AptStartDateTimeOfDay As String
    ''' <summary>
    ''' Asigna o regresa la Hora final default
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Hora final default")>
    Public Property AptEndDateTimeOfDay As String
    ''' <summary>
    ''' Id del filtro de la tabla de Appointments
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Filtro de regístros")>
    Public Property AppointmentFilterId As Integer
    ''' <summary>
    ''' Id del filtro de la tabla de Resources
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Filtro de recursos")>
    Public Property ResourceFilterId As Integer
    ''' <summary>
    ''' Cadena html personalizada para el flyout
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Flyout")>
    Public Property FlyoutHtmlText As String
    ''' <summary>
    ''' Determina el tiempo en minutos en el que se recargarán los datos en el plano web
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Tiempo de ref. de datos")>
    Public Property RefreshDataTime As Integer
        Get
            ' The getter clamps as well as the setter, so the value read is always between 0 and
            ' 1440 minutes (one day). For example, a setting of 2000 reads back as 1440, -5 as 0,
            ' and a new record reads 0.
            Return Math.Min(Math.Max(_RefreshDataTime, 0), 1440)
        End Get
        Set(value As Integer)
            ' Out-of-range input is clamped rather than rejected: 90 is kept as 90, 1500 is stored
            ' as 1440.
            _RefreshDataTime = Math.Min(Math.Max(value, 0), 1440)
        End Set
    End Property
    Private _RefreshDataTime As Integer
    ''' <summary>
    ''' Asigna o regresa el proceso de agregar a utilizar
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Id Proceso Agregar")>
    Public Property AddProcessId As Integer
    ''' <summary>
    ''' Asigna o regresa el proceso de Editar a utilizar
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Id Proceso Editar")>
    Public Property EditProcessId As Integer
    ''' <summary>
    ''' Asigna o regresa el proceso de Eliminar a utilizar
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DisplayName("Id Proceso Eliminar")>
    Public Property DeleteProcessId As Integer
#End Region

#Region "Properties"

    ''' <summary>
    ''' Each section is created inline, so a new record never starts with a Nothing section. A
    ''' caller can still assign Nothing through the public setter.
    ''' </summary>
    Public Property StartDateInfo As CLS_StartDate_Info = New CLS_StartDate_Info
    Public Property EndDateInfo As CLS_EndDate_Info = New CLS_EndDate_Info
    Public Property AppointmentMapping As CLS_AppointmentMapping_Info = New CLS_AppointmentMapping_Info
    Public Property AppointmentStatusMapping As CLS_AppointmentStatusMapping_Info = New CLS_AppointmentStatusMapping_Info
    Public Property AppointmentLabelMapping As CLS_AppointmentLabelMapping_Info = New CLS_AppointmentLabelMapping_Info
    Public Property ResourceMapping As CLS_ResourceMapping_Info = New CLS_ResourceMapping_Info
    Public Property ResourceStatusMapping As CLS_ResourceStatusMapping_Info = New CLS_ResourceStatusMapping_Info
    ''' <summary>
    ''' Carries the configuration together with the tables and dates produced from it. DateTime
    ''' members left unset hold DateTime.MinValue.
    ''' </summary>
    Public Class DataResult
        Public Property SchedulesConfigInfo As CLS_eSchedulesConfig_Info
        Public Property TableAppointments As DataTable
        Public Property TableAppointmentStatuses As DataTable
        Public Property TableAppointmentLabels As DataTable
        Public Property TableResources As DataTable
        Public Property TableResourceStatuses As DataTable
        Public Property StartDate As DateTime
        Public Property EndDate As DateTime
        Public Property LimitStartDate As DateTime
        Public Property LimitEndDate As DateTime
        Public Property ScheduleLayoutXml As String
    End Class
    ''' <summary>
    ''' Settings for the start of the date range. Which members apply depends on Type.
    ''' </summary>
    Public Class CLS_StartDate_Info
        Public Property Type As eDateType
        Public Property StartDate As DateTime
        Public Property BookName As String
        Public Property FieldName As String
        Public Property DocumentNumber As Integer
        Public Property IntervalType As eIntervalType
        ''' <summary>
        ''' Only meaningful together with a unit from eIntervalType. A default of 0 means no offset.
        ''' </summary>
        Public Property IntervalValue As Integer
        Public Property Exclude As Boolean
    End Class
    ''' <summary>
    ''' Same shape as CLS_StartDate_Info, except that the date property is named AptEndDate rather
    ''' than EndDate. Code that maps by property name must use that name.
    ''' </summary>
    Public Class CLS_EndDate_Info
        Public Property Type As eDateType
        Public Property AptEndDate As DateTime
        Public Property BookName As String
        Public Property FieldName As String
        Public Property DocumentNumber As Integer
        Public Property IntervalType As eIntervalType
        Public Property IntervalValue As Integer
        Public Property Exclude As Boolean
    End Class

    ''' <summary>
    ''' Each property holds the name of a field in the appointment data source, not the data itself.
    ''' Mandatory marks the fields that must be mapped, and FieldType gives the type the mapped
    ''' field's values must have.
    ''' </summary>
    Public Class CLS_AppointmentMapping_Info
        <Mandatory(True)>
        <System.ComponentModel.DisplayName("Id")>
        Public Property AppointmentId As String
        <Mandatory(True)>
        <System.ComponentModel.DisplayName("Asunto")>
        Public Property Subject As String
        ''' <summary>
        ''' Stored as a string because it names the source field. The field it names must hold
        ''' DateTime values.
        ''' </summary>
        <Mandatory(True)>
        <FieldType(GetType(DateTime))>
        <System.ComponentModel.DisplayName("Fecha inicial")>
        Public Property Start As String
        <FieldType(GetType(DateTime))>
        <Mandatory(True)>
        <System.ComponentModel.DisplayName("Fecha final")>
        Public Property [End] As String
        <System.ComponentModel.DisplayName("Descripción")>
        Public Property Description As String
        <System.ComponentModel.DisplayName("Todo el día")>
        <FieldType(GetType(Boolean))>
        Public Property AllDay As String
        <System.ComponentModel.DisplayName("Etiqueta")>
        Public Property Label As String
        <System.ComponentModel.DisplayName("Estatus")>
        Public Property Status As String
        <System.ComponentModel.DisplayName("Ubicación")>
        Public Property Location As String
        <System.ComponentModel.DisplayName("Id de recurso")>
        Public Property ResourceId As String
    End Class
    ''' <summary>
    ''' Field names for the appointment status source. Id and DisplayName are Mandatory.
    ''' </summary>
    Public Class CLS_AppointmentStatusMapping_Info
        <System.ComponentModel.DisplayName("Id")>
        <Mandatory(True)>
        Public Property Id As String
        <System.ComponentModel.DisplayName("Nombre")>
        <Mandatory(True)>
        Public Property DisplayName As String
        ''' <summary>
        ''' The mapped field must hold Integer values for the color.
        ''' </summary>
        <System.ComponentModel.DisplayName("Color")>
        <FieldType(GetType(Integer))>
        Public Property Color As String
    End Class
    Public Class CLS_AppointmentLabelMapping_Info
        <System.ComponentModel.DisplayName("Id")>
        <Mandatory(True)>
        Public Property Id As String
        <System.ComponentModel.DisplayName("Nombre")>
        <Mandatory(True)>
        Public Property DisplayName As String
        <System.ComponentModel.DisplayName("Color")>
        <FieldType(GetType(Integer))>
        Public Property Color As String
    End Class

    ''' <summary>
    ''' Field names for the resource source. ParentId and StatusId are optional and may stay
    ''' Nothing.
    ''' </summary>
    Public Class CLS_ResourceMapping_Info
        <System.ComponentModel.DisplayName("Id")>
        <Mandatory(True)>
        Public Property Id As String
        <Mandatory(True)>
        <System.ComponentModel.DisplayName("Nombre")>
        Public Property DisplayName As String
        <System.ComponentModel.DisplayName("Id padre")>
        Public Property ParentId As String
        <System.ComponentModel.DisplayName("Id estatus")>
        Public Property StatusId As String
        ''' <summary>
        ''' The field named here must hold image data, per the FieldType of System.Drawing.Image.
        ''' </summary>
        <FieldType(GetType(Drawing.Image))>
        <System.ComponentModel.DisplayName("Imagen")>
        Public Property Image As String
    End Class
    Public Class CLS_ResourceStatusMapping_Info
        <System.ComponentModel.DisplayName("Id")>
        <Mandatory(True)>
        Public Property Id As String
        <Mandatory(True)>
        <System.ComponentModel.DisplayName("Nombre")>
        Public Property DisplayName As String
        <FieldType(GetType(Integer))>
        <System.ComponentModel.DisplayName("Color")>
        Public Property Color As String
        <FieldType(GetType(Drawing.Image))>
        <System.ComponentModel.DisplayName("Imagen")>
        Public Property Image As String
    End Class
#End Region

End Class
End Namespace

Imports F = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ScheduleUserConfigurationInfo.FieldName

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' Each user's settings of the schedule view (book ScheduleUserConfig): working hours, interval,
''' colours per appointment state and view options. The row of user "" holds the defaults.
''' </summary>
Public Class CLS_ScheduleUserBookConfigurationBAL
    Inherits CLS_InternalBook

    ''' <summary>
    ''' Book name returned by BookName and passed to AddMissingRows, so the defaults row is looked
    ''' up and added in the book of this name.
    ''' </summary>
    Public Const m_BookName As String = "ScheduleUserConfig"
    ''' <summary>
    ''' Header column holding the user. It is field 0 of the template and the first column handed to
    ''' AddMissingRows, so its value decides whether the defaults row already exists.
    ''' </summary>
    Public Const COLUMN_USER As String = "Usuario"

    ''' <summary>
    ''' Column, description, field type and default value of every setting.
    ''' </summary>
    Private Shared ReadOnly Settings As Object()() = {
        New Object() {F.InitialHour, "Hora inicial", TemplateFieldType.VarChar, "08:00"},
        New Object() {F.FinalHour, "Hora final", TemplateFieldType.VarChar, "18:00"},
        New Object() {F.Interval, "Intervalo en minutos", TemplateFieldType.Int, 30},
        New Object() {F.AnticipationDays, "Días de anticipación", TemplateFieldType.Int, 1},
        New Object() {F.ViewExpiredActivities, "Ver actividades vencidas", TemplateFieldType.Bit, True},
        New Object() {F.DurationColor, "Color de duración", TemplateFieldType.Int, Color.SteelBlue.ToArgb},
        New Object() {F.TextColor, "Color del texto", TemplateFieldType.Int, Color.Black.ToArgb},
        New Object() {F.BackgroundColor, "Color del fondo", TemplateFieldType.Int, Color.White.ToArgb},
        New Object() {F.DurationInProcessColor, "Color de duración en proceso", TemplateFieldType.Int, Color.Orange.ToArgb},
        New Object() {F.TextInProcessColor, "Color del texto en proceso", TemplateFieldType.Int, Color.Black.ToArgb},
        New Object() {F.BackgroundInProcessColor, "Color del fondo en proceso", TemplateFieldType.Int, Color.LightYellow.ToArgb},
        New Object() {F.DurationFinishedColor, "Color de duración terminada", TemplateFieldType.Int, Color.Green.ToArgb},
        New Object() {F.TextFinishedColor, "Color del texto terminada", TemplateFieldType.Int, Color.Black.ToArgb},
        New Object() {F.BackgroundFinishedColor, "Color del fondo terminada", TemplateFieldType.Int, Color.Honeydew.ToArgb},
        New Object() {F.DurationCancelledColor, "Color de duración cancelada", TemplateFieldType.Int, Color.Red.ToArgb},
        New Object() {F.TextCancelledColor, "Color del texto cancelada", TemplateFieldType.Int, Color.Gray.ToArgb},
        New Object() {F.BackgroundCancelledColor, "Color del fondo cancelada", TemplateFieldType.Int, Color.MistyRose.ToArgb},
        New Object() {F.DurationFinalizadoColor, "Color de duración finalizada", TemplateFieldType.Int, Color.DarkGreen.ToArgb},
        New Object() {F.TextFinalizadoColor, "Color del texto finalizada", TemplateFieldType.Int, Color.Black.ToArgb},
        New Object() {F.BackgroundFinalizadoColor, "Color del fondo finalizada", TemplateFieldType.Int, Color.LightGray.ToArgb},
        New Object() {F.GroupType, "Agrupación", TemplateFieldType.Int, 0},
        New Object() {F.ActiveViewType, "Vista activa", TemplateFieldType.Int, 0},
        New Object() {F.SnapToCells, "Ajustar a celdas", TemplateFieldType.Int, 0},
        New Object() {F.WorkTimeOnly, "Sólo horario de trabajo", TemplateFieldType.Bit, True},
        New Object() {F.CalendarLocation, "Ubicación del calendario", TemplateFieldType.Int, 0},
        New Object() {F.AllowShowMultiSchedule, "Ver varias agendas", TemplateFieldType.Bit, False},
        New Object() {F.AllowScheduleChange, "Permitir cambiar la agenda", TemplateFieldType.Bit, True}}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Configuración de la agenda por usuario"
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "1.0.0"
        End Get
    End Property

    Public Overrides ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Builds the form as the user column at row 0, then one field per Settings entry in array
    ''' order. Each setting's row is Fields.Count at the moment it is added, so the 27 settings take
    ''' rows 1 to 27. For example, FinalHour is added when the collection holds two fields, so it
    ''' gets row 2, TabIndex 8 and Coord_Y 5 + 2 × 21 = 47.
    ''' </summary>
    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        ' Unlike HeaderFields, no Mandatory flag is passed here, so every field of this book, the
        ' user column included, gets HeaderField's default of not mandatory.
        Fields.Add(HeaderField(0, COLUMN_USER, "Usuario", TemplateFieldType.VarChar, 50))
        For Each Setting As Object() In Settings
            ' Text settings get length 10, which fits hour values such as "08:00", and every other
            ' type gets length 0. Setting(2) holds a TemplateFieldType string, so this compares
            ' type names such as "Texto".
            Fields.Add(HeaderField(Fields.Count, CStr(Setting(0)), CStr(Setting(1)), CStr(Setting(2)), If(CStr(Setting(2)) = TemplateFieldType.VarChar, 10, 0)))
        Next
        Return Fields
    End Function

    ''' <summary>
    ''' Adds the default settings (the row of user "") when the book lacks them.
    ''' </summary>
    Public Overrides Sub InsertaRegistrosDefault()
        ' The user column goes first because AddMissingRows checks only the first column's value
        ' to find an existing row.
        Dim Columns As New List(Of String) From {COLUMN_USER}
        ' Starting the values with the empty user keeps index 0 of Defaults aligned with
        ' COLUMN_USER.
        Dim Defaults As New List(Of Object) From {String.Empty}
        ' Columns and Defaults are filled in the same loop, so column i and value i come from the
        ' same Settings entry; colours go in as the Int values of ToArgb.
        For Each Setting As Object() In Settings
            Columns.Add(CStr(Setting(0)))
            Defaults.Add(Setting(3))
        Next
        ' Passes a single row. It is added only when no row has Usuario equal to "", so an
        ' existing defaults row is left as it is even when Settings holds other values. The count
        ' of added rows is not used.
        AddMissingRows(m_BookName, ConnectionString, Columns.ToArray, Defaults.ToArray)
    End Sub
End Class
End Namespace

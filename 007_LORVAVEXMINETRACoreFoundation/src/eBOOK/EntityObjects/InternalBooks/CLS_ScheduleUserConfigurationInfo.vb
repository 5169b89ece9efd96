' Stores one user's schedule display preferences. These cover the working-hour range as text, the
' slot interval, days of anticipation, and whether expired activities appear. They also hold view,
' grouping and snapping settings, plus three color sets (duration bar, text, background) for the
' default state and for four statuses. The nested FieldName class gives each property the key it
' is stored under: short codes for the hours, interval and colors, and the property name itself
' for the later view options. System.Drawing is imported for the Color type of the palette
' properties.
Imports System
Imports System.Drawing

Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' The color properties are System.Drawing.Color structures, so an unset one is Color.Empty
    ''' rather than Nothing. Int32 settings start at 0 and booleans at False; 0 is also the value
    ''' GroupType and ActiveViewType are given explicitly. InitialHour and FinalHour are strings
    ''' with no default, so they stay Nothing until assigned.
    ''' </summary>
    Public Class CLS_ScheduleUserConfigurationInfo

        ''Propiedad InitialHour
        Public Property InitialHour As String

        ''Propiedad FinalHour
        Public Property FinalHour As String

        ''Propiedad Interval
        Public Property Interval As Int32

        ''Propiedad AnticipationDays
        Public Property AnticipationDays As Int32

        ''Propiedad ViewExpiredActivities
        Public Property ViewExpiredActivities As Boolean

        ''Propiedad DurationColor
        Public Property DurationColor As Color

        ''Propiedad TextColor
        Public Property TextColor As Color

        ''Propiedad BackgroundColor
        Public Property BackgroundColor As Color

        ''Propiedad DurationInProcessColor
        Public Property DurationInProcessColor As Color

        ''Propiedad TextInProcessColor
        Public Property TextInProcessColor As Color

        ''Propiedad BackgroundInProcessColor
        Public Property BackgroundInProcessColor As Color

        ''Propiedad DurationFinishedColor
        Public Property DurationFinishedColor As Color

        ''Propiedad TextFinishedColor
        Public Property TextFinishedColor As Color

        ''Propiedad BackgroundFinishedColor
        Public Property BackgroundFinishedColor As Color

        ''Propiedad DurationCancelledColor
        Public Property DurationCancelledColor As Color

        ''Propiedad TextCancelledColor
        Public Property TextCancelledColor As Color

        ''Propiedad BackgroundCancelledColor
        Public Property BackgroundCancelledColor As Color

        ''Propiedad DurationFinalizadoColor
        Public Property DurationFinalizadoColor As Color

        ''Propiedad TextFinalizadoColor
        Public Property TextFinalizadoColor As Color

        ''Propiedad BackgroundFinalizadoColor
        Public Property BackgroundFinalizadoColor As Color

        ''Propiedad GroupType
        Public Property GroupType As Int32 = 0

        ''Propiedad ActiveViewType
        Public Property ActiveViewType As Int32 = 0

        ''Propiedad WorkTimeOnly
        Public Property WorkTimeOnly As Boolean

        ''Propiedad SnapToCells
        Public Property SnapToCells As Int32

        ''Propiedad CalendarLocation
        Public Property CalendarLocation As Int32

        ''Propiedad AllowShowMultiSchedule
        Public Property AllowShowMultiSchedule As Boolean

        ''Propiedad AllowScheduleChange
        Public Property AllowScheduleChange As Boolean

        ''' <summary>
        ''' Color keys follow a pattern: CDUR, CTEX and CFON name the duration, text and background
        ''' colors. A trailing P, T, C or F then selects the in-process, finished, cancelled or
        ''' Finalizado set. For example, TextFinishedColor is CTEX plus T, giving CTEXT, which is
        ''' distinct from the plain CTEX key used by TextColor.
        ''' </summary>
        Public Class FieldName
            Public Const InitialHour As String = "HINI"
            Public Const FinalHour As String = "HFIN"
            Public Const Interval As String = "INTER"
            Public Const AnticipationDays As String = "DANT"
            Public Const ViewExpiredActivities As String = "PVEN"
            Public Const DurationColor  As String = "CDUR"
            Public Const TextColor As String = "CTEX"
            Public Const BackgroundColor As String = "CFON"
            Public Const DurationInProcessColor As String = "CDURP"
            Public Const TextInProcessColor As String = "CTEXP"
            Public Const BackgroundInProcessColor As String = "CFONP"
            Public Const DurationFinishedColor As String = "CDURT"
            Public Const TextFinishedColor As String = "CTEXT"
            Public Const BackgroundFinishedColor As String = "CFONT"
            Public Const DurationCancelledColor As String = "CDURC"
            Public Const TextCancelledColor As String = "CTEXC"
            Public Const BackgroundCancelledColor As String = "CFONC"
            Public Const DurationFinalizadoColor As String = "CDURF"
            Public Const TextFinalizadoColor As String = "CTEXF"
            Public Const BackgroundFinalizadoColor As String = "CFONF"
            ''' <summary>
            ''' From here on, each key is identical to its property name instead of being a short
            ''' code.
            ''' </summary>
            Public Const GroupType As String = "GroupType"
            Public Const ActiveViewType As String = "ActiveViewType"
            Public Const SnapToCells As String = "SnapToCells"
            Public Const WorkTimeOnly As String = "WorkTimeOnly"
            Public Const CalendarLocation As String = "CalendarLocation"
            Public Const AllowShowMultiSchedule As String = "AllowShowMultiSchedule"
            Public Const AllowScheduleChange As String = "AllowScheduleChange"
        End Class

    End Class

End Namespace

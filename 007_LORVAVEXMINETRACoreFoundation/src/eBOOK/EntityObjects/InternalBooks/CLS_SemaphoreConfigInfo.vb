' Holds one configuration record as plain auto-properties: a code, name and description, workspace
' and schedule ids, a filter id, report id and description for each of green, yellow and red, a
' principal report id and the UsarAgenda flag. The nested FieldName class gives each property a
' string key with the same text as its name, except Id, whose key is "NUM_DOC".
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_SemaphoreConfigInfo
	''' <summary>
	''' Each constant here matches one property below, so a new property needs its own constant to
	''' get a key.
	''' </summary>
	Public Class FieldName
		Public Const Id As String = "NUM_DOC"
		Public Const Code As String = "Codigo"
		Public Const Name As String = "Nombre"
		Public Const Description As String = "Descripcion"
		Public Const WorkspaceId As String = "WorkspaceId"
		Public Const ScheduleId As String = "ScheduleId"
		Public Const GreenFilterId As String = "GreenFilterId"
		Public Const YellowFilterId As String = "YellowFilterId"
		Public Const RedFilterId As String = "RedFilterId"
		Public Const ReportGreenId As String = "ReportGreenId"
		Public Const ReportYellowId As String = "ReportYellowId"
		Public Const ReportRedId As String = "ReportRedId"
		Public Const PrincipalReportId As String = "PrincipalReportId"
		Public Const DescriptionGreen As String = "DescriptionGreen"
		Public Const DescriptionYellow As String = "DescriptionYellow"
		Public Const DescriptionRed As String = "DescriptionRed"
		Public Const UsarAgenda As String = "UsarAgenda"
	End Class

	''' <summary>
	''' No constructor assigns anything, so Int32 properties start at 0, strings at Nothing, and
	''' UsarAgenda at False until set.
	''' </summary>
	Public Property Id As Int32

	Public Property Code As String

	Public Property Name As String

	Public Property Description As String

	Public Property WorkspaceId As Int32

	Public Property ScheduleId As Int32

	Public Property GreenFilterId As Int32

	Public Property YellowFilterId As Int32

	Public Property RedFilterId As Int32

	Public Property ReportGreenId As Int32

	Public Property ReportYellowId As Int32

	Public Property ReportRedId As Int32

	Public Property PrincipalReportId As Int32

	Public Property DescriptionGreen As String

	Public Property DescriptionYellow As String

	Public Property DescriptionRed As String

	Public Property UsarAgenda As Boolean

End Class
End Namespace

' Carries one integrator configuration row: its identifying text, the book, view and schedule ids
' it refers to, several flags, and paired Sys/No integer settings for add, edit, delete, tracing
' and tools. The nested FieldName class supplies the matching column name for every property, so
' mapping code can look up columns by constant rather than by literal strings. No behaviour lives
' here, and any code that reads or writes rows sets these properties directly.
Namespace eBook.EntityObjects.InternalBooks
	Public Class CLS_IntegradorConfigInfo
		Public Property Id As Integer
		Public Property Clave As String
		Public Property Nombre As String
		Public Property Descripcion As String
		Public Property UsarAgenda As Boolean
		Public Property BookId As Integer
		Public Property ViewId As Integer
		Public Property ScheduleId As Integer
		Public Property ShowEmailButton As Boolean
		''' <summary>
		''' Each Sys property is paired with a No property that has the same suffix. Both are
		''' Integer and stay 0 until they are set.
		''' </summary>
		Public Property SysAdd As Integer
		Public Property NoAdd As Integer
		Public Property SysEdit As Integer
		Public Property NoEdit As Integer
		Public Property SysDelete As Integer
		Public Property NoDelete As Integer
		Public Property SysTracing As Integer
		Public Property NoTracing As Integer
		Public Property SysTools As Integer
		Public Property NoTools As Integer
		Public Property AutoSummaryTypeNum As Boolean

		Public Class FieldName
			Public Const Id As String = "num_doc"
			Public Const Clave As String = "Clave"
			Public Const Nombre As String = "Nombre"
			Public Const Descripcion As String = "Descripcion"
			Public Const UsarAgenda As String = "UsarAgenda"
			Public Const BookId As String = "BookId"
			Public Const ViewId As String = "ViewId"
			Public Const ScheduleId As String = "ScheduleId"
			Public Const ShowEmailButton As String = "ShowEmailButton"
			Public Const SysAdd As String = "SysAdd"
			Public Const NoAdd As String = "NoAdd"
			Public Const SysEdit As String = "SysEdit"
			Public Const NoEdit As String = "NoEdit"
			Public Const SysDelete As String = "SysDelete"
			Public Const NoDelete As String = "NoDelete"
			Public Const SysTracing As String = "SysTracing"
			Public Const NoTracing As String = "NoTracing"
			Public Const SysTools As String = "SysTools"
			Public Const NoTools As String = "NoTools"
			Public Const AutoSummaryTypeNum As String = "AutoSummaryTypeNum"
		End Class
	End Class
End Namespace

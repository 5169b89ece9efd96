' Holds one record of a process run: its execution key, start and end times, and flags for
' finished, notification sent and multi-company. FieldName maps each of these to its column.
Namespace eBOOK.EntityObjects.InternalBooks

   Public Class CLS_ControlProceso_Info

      Public Class FieldName

         Public Const Id As String = "NUM_DOC"
         Public Const ExecutionKey As String = "ExecutionKey"
         Public Const StartDate As String = "StartDate"
         Public Const EndDate As String = "EndDate"
         Public Const Finished As String = "Finished"
         Public Const NotificationSent As String = "NotificationSent"
         Public Const MultiCompany As String = "MultiCompany"


      End Class

      Public Property Id As Integer

      Public Property ExecutionKey As String


      Public Property StartDate As Date

      ''' <summary>
      ''' Date is a value type, so an unset EndDate reads as Date.MinValue rather than Nothing.
      ''' </summary>
      Public Property EndDate As Date

      Public Property Finished As Boolean

      Public Property NotificationSent As Boolean

      Public Property MultiCompany As Boolean

   End Class


End Namespace

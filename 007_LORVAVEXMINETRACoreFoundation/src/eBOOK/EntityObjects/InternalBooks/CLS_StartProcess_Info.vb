' Plain data holder that pairs an integer id and an execution key with a flag marking the record
' as new.
Namespace eBOOK.EntityObjects.InternalBooks
Public Class CLS_StartProcess_Info
    Public Property Id As Integer
    Public Property ExecutionKey As String
    Public Property IsNew As Boolean
End Class
End Namespace

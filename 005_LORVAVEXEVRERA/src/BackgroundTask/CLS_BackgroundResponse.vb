' Wraps one CLS_BackgroundResponseInfo as the read-only GralCallBack event payload.
Namespace BackgroundTask
Public Class CLS_BackgroundResponse
    Sub New(ByVal _Response As CLS_BackgroundResponseInfo)
        Me.Response = _Response
    End Sub
    Public ReadOnly Property Response As CLS_BackgroundResponseInfo
End Class
End Namespace

' Starts a caller-supplied thread as a background thread and sends the worker's reports back to
' the synchronization context captured when the instance is built. The worker calls FireEvent,
' which posts to that context, where GralCallBack is raised with obj as sender, or this instance
' when obj is Nothing. Cancellation is cooperative: CancelTask only sets a flag the worker must
' poll.
Imports System.ComponentModel
Imports System.Threading

Namespace BackgroundTask
Public Class CLS_BackgroundCallBack

    Public ReadOnly SyncContext As SynchronizationContext

    Sub New()
        ' AsyncOperationManager supplies the creating thread's context, so construct this on the
        ' thread that should receive GralCallBack.
        SyncContext = AsyncOperationManager.SynchronizationContext
    End Sub

    Public Sub New(ByVal _obj As Object)
        Me.obj = _obj
        SyncContext = AsyncOperationManager.SynchronizationContext
    End Sub

    Public Event GralCallBack As EventHandler(Of CLS_BackgroundResponse)

    Public Property obj As Object
    Public Property ThreadToRun As Thread
    Private _cancellationPending As Boolean

    Public ReadOnly Property CancellationPending As Boolean
        Get
            Return _cancellationPending
        End Get
    End Property

    Private Sub OnGralCallBack(ByVal _response As CLS_BackgroundResponse)
        RaiseEvent GralCallBack(If(obj, Me), _response)
    End Sub

    Public Sub RunMethod()
        Me._cancellationPending = False
        If ThreadToRun IsNot Nothing Then
            ' A background thread does not keep the process alive once foreground threads end.
            ThreadToRun.IsBackground = True
            ThreadToRun.Start()
        End If
    End Sub

    Public Sub RunMethod(ByVal _ThreadToRun As Thread)
        Me.ThreadToRun = _ThreadToRun
        RunMethod()
    End Sub

    Public Sub FireEvent(ByVal ResponseInfo As CLS_BackgroundResponseInfo)
        ' Post is asynchronous, so the worker continues without waiting for handlers.
        SyncContext.Post(Sub(ByVal state As Object) Me.OnGralCallBack(New CLS_BackgroundResponse(ResponseInfo)), Nothing)
    End Sub

    Public Sub CancelTask()
        _cancellationPending = True
    End Sub

    Public Sub Abort()
        ThreadToRun.Abort()
    End Sub


End Class
End Namespace

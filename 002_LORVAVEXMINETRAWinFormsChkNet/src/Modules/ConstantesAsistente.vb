''' <summary>
''' Steps (StepCustom) of the background work of the set-up assistant xCNC300010.
''' </summary>
Public Module ConstantesAsistente
    Public Const BackgroundDoWorkStart As String = "BackgroundDoWorkStart"
    Public Const BackgroundDoWorkFinish As String = "BackgroundDoWorkFinish"
    Public Const BackgroundDoWorkError As String = "BackgroundDoWorkError"
    Public Const BackgroundDoWorkCancelled As String = "BackgroundDoWorkCancelled"
    Public Const BackgroundDoWorkFinally As String = "BackgroundDoWorkFinally"
End Module

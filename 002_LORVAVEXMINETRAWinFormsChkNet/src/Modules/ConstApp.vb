''' <summary>
''' Name of the program, for captions of its messages.
''' </summary>
Public Class ConstApp
    Public Const SoftName As String = "Chk-Net"
End Class

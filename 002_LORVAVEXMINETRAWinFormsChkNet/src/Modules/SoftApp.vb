''' <summary>
''' Name of the company that makes the program, for captions of its messages.
''' </summary>
Public Class SoftApp
    Public Const RazonSocialString As String = "Lorvavex"
End Class

''' <summary>
''' File names of the programs of the suite, in the program folder.
''' </summary>
Public Class CLS_Prod
    Public Const CHK_MINETRA As String = "MINETRA.CHK.EXE"
End Class

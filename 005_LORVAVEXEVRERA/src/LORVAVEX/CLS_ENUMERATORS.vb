Namespace Global.LORVAVEX
Public Class CLS_ENUMERATORS
    ''' <summary>
    ''' Callers use both spellings: True and SI mean yes, False and NO mean no.
    ''' </summary>
    Public Enum eBoolean
        [False] = 0
        [True] = 1
        NO = 0
        SI = 1
    End Enum
End Class
End Namespace

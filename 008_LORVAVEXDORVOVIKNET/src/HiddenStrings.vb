''' <summary>
''' String table of the obfuscated build (s(id)), through which CLS_POSITION names its book and
''' writes its SQL and messages. Its data is not part of the source code, so every lookup gives
''' String.Empty.
''' </summary>
Friend Module HiddenStrings

    Friend Function s(ByVal Id As Integer) As String
        Return String.Empty
    End Function

End Module

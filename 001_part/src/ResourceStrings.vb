' The hidden-string holder of this program, written from its callers: the obfuscated build's string
' table, whose data is not in the source. Every lookup gives String.Empty; nothing is decoded.
Public NotInheritable Class ResourceStrings
    Private Sub New()
    End Sub

    Public Shared Function a(ByVal id As Integer) As String
        Return String.Empty
    End Function

    Public Shared Function GetString(ByVal id As Integer) As String
        Return String.Empty
    End Function
End Class

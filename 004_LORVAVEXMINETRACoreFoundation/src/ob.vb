Namespace Global

    ''' <summary>
    ''' The string table of the obfuscated build, through which MinetraLicenseService.Service names
    ''' its operations. The table's data is not in the source, so every lookup gives String.Empty.
    ''' </summary>
    Friend NotInheritable Class ob

        Private Sub New()
        End Sub

        Friend Shared Function a(ByVal n As Integer) As String
            Return String.Empty
        End Function

    End Class

End Namespace

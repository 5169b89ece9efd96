Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' String table of the obfuscated build (p.a(id)). Its data is not part of the source code, so
''' every lookup gives String.Empty.
''' </summary>
Friend NotInheritable Class p
    Private Sub New()
    End Sub

    Friend Shared Function a(ByVal Id As Integer) As String
        Return String.Empty
    End Function
End Class
End Namespace

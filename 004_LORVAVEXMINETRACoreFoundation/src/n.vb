''' <summary>
''' Tabla de textos ocultos de la compilación ofuscada (n.a(id)). Sus datos no están en el código
''' fuente, así que cada consulta devuelve String.Empty.
''' </summary>
Friend NotInheritable Class n
    Private Sub New()
    End Sub

    Friend Shared Function a(Id As Integer) As String
        Return String.Empty
    End Function
End Class

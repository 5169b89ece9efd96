''' <summary>
''' Texts added to the messages of the installer.
''' </summary>
Public Class labelMessages
    Public Const SolicitarSoporte As String = " Si el problema continúa, solicite ayuda al soporte técnico."
End Class

Imports System.Configuration

Namespace db
    ''' <summary>
    ''' Credenciales del servicio del centro de soporte, tomadas de la configuración de la aplicación
    ''' (appSettings SupportWsUser y SupportWsPassword); vacías si no están.
    ''' </summary>
    Public Class SupportData
        Public ReadOnly Property WsUser As String
            Get
                Return If(ConfigurationManager.AppSettings("SupportWsUser"), String.Empty)
            End Get
        End Property

        Public ReadOnly Property WsPassword As String
            Get
                Return If(ConfigurationManager.AppSettings("SupportWsPassword"), String.Empty)
            End Get
        End Property
    End Class
End Namespace

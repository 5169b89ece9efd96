Imports System.Configuration

Namespace BusinessLayer
''' <summary>
''' The application's key and token for the web services that ask for them, read from the
''' appSettings entries AppKey and AppToken; missing entries give String.Empty.
''' </summary>
Public Class NetworkGlobalSection

    Public Function GetAppKey() As String
        Return If(ConfigurationManager.AppSettings("AppKey"), String.Empty)
    End Function

    Public Function GetAppToken() As String
        Return If(ConfigurationManager.AppSettings("AppToken"), String.Empty)
    End Function

End Class
End Namespace

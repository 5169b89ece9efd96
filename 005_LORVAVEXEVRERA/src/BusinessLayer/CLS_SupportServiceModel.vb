Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration

Namespace BusinessLayer
''' <summary>
''' Binding and address for a WCF client of the support services. The name given is either the
''' service's URL or the name (or contract) of a client endpoint in the program's configuration,
''' or an appSettings key holding the URL.
''' </summary>
Public Class CLS_SupportServiceModel

    Public Property WSHttpBinding_ As WSHttpBinding
    Public Property EndpointAddress_ As EndpointAddress

    Public Sub New(ByVal NameOrUrl As String)
        Dim url As String = ResolveUrl(NameOrUrl)
        If String.IsNullOrWhiteSpace(url) Then Throw New InvalidOperationException(String.Format("No hay una dirección configurada para el servicio {0}.", NameOrUrl))
        EndpointAddress_ = New EndpointAddress(url)
        ' User name credentials travel in the message only over https; over plain http the
        ' binding sends no security headers.
        If EndpointAddress_.Uri.Scheme = Uri.UriSchemeHttps Then
            WSHttpBinding_ = New WSHttpBinding(SecurityMode.TransportWithMessageCredential)
            WSHttpBinding_.Security.Message.ClientCredentialType = MessageCredentialType.UserName
        Else
            WSHttpBinding_ = New WSHttpBinding(SecurityMode.None)
        End If
    End Sub

    Private Shared Function ResolveUrl(ByVal NameOrUrl As String) As String
        If String.IsNullOrWhiteSpace(NameOrUrl) Then Return String.Empty
        Dim absolute As Uri = Nothing
        If Uri.TryCreate(NameOrUrl, UriKind.Absolute, absolute) AndAlso (absolute.Scheme = Uri.UriSchemeHttp OrElse absolute.Scheme = Uri.UriSchemeHttps) Then Return NameOrUrl
        Dim clients = TryCast(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        If clients IsNot Nothing Then
            For Each endpoint As ChannelEndpointElement In clients.Endpoints
                If String.Equals(endpoint.Name, NameOrUrl, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(endpoint.Contract, NameOrUrl, StringComparison.OrdinalIgnoreCase) Then
                    Return endpoint.Address.ToString()
                End If
            Next
        End If
        Return ConfigurationManager.AppSettings(NameOrUrl)
    End Function

End Class
End Namespace

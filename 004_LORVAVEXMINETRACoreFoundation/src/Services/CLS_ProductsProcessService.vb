' Registers a product version for a project with a SOAP service, authenticating through a header
' built from the username and password stored at construction. Both values pass through
' CLS_Encryption.Encrypt before they are placed in the AuthSoapHd header.
Namespace Services

Public Class CLS_ProductsProcessService

    Public Sub New(username As String, password As String)
        Me.Credentials = New ClientCredentials
        Me.Credentials.Username = username
        Me.Credentials.Password = password
    End Sub

    Public Property Credentials As ClientCredentials

    Public Sub RegisterProductVersion(projectId As Integer, product As String, version As String)
        Try
            ' The Using block disposes the proxy when the call ends, so each registration works
            ' with its own proxy.
            Using serviceClient As New ProductsService.Service
                serviceClient.AuthSoapHdValue = New ProductsService.AuthSoapHd
                serviceClient.AuthSoapHdValue.UserName = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Me.Credentials.Username)
                serviceClient.AuthSoapHdValue.Password = PROCNASA.BusinessLayer.CLS_Encryption.Encrypt(Me.Credentials.Password)

                serviceClient.RegisterProductVersion(projectId, product, version)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Class ClientCredentials
        Public Property Username As String
        Public Property Password As String
    End Class

End Class

End Namespace

Option Strict Off
Option Explicit On

Namespace MinetraToolService
    
    ''' <summary>
    ''' SOAP client of the Minetra tool service, which sends an e-mail through the SMTP server it is
    ''' given. The URL comes from My.Settings.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each new client instance takes its endpoint from application settings. Setting Url
        ''' afterwards sends later calls from that instance elsewhere.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.PrivoRia_MinetraToolService_Service1
        End Sub
        
        ''' <summary>
        ''' The SOAP action, the namespaces and the wrapped literal style must agree with the
        ''' service description, or the server will not match the request to SendEmail.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendEmail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendEmail(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal TargetAddress As String)
            ' Invoke places the nine arguments into the request in this order, matched to the
            ' method's parameters. It blocks until the reply arrives, and a SOAP fault from the
            ' server surfaces here as an exception.
            Me.Invoke("SendEmail", New Object() {SmtpServer, SmtpPort, SmtpLogin, SmtpPassword, EmailSender, DisplayName, Subject, Body, TargetAddress})
        End Sub
    End Class
    
End Namespace

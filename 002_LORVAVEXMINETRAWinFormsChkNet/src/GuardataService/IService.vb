Namespace GuardataService
    
    ''' <summary>
    ''' WCF contract of the Guardata backup service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="GuardataService.IService")>  _
    Public Interface IService
        
        ''' <summary>
        ''' Declares the service contract that the Guardata WCF client calls and gives ServiceClient
        ''' a parameterless constructor that builds its binding and endpoint in code. Every
        ''' operation is request-reply, and its SOAP action and reply action are fixed strings under
        ''' tempuri.org, so the service has to expose exactly these actions for calls to match. The
        ''' binding is a default BasicHttpBinding, so this constructor sets no transport or message
        ''' security, and the default message size and timeout limits apply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/DoWork", ReplyAction:="http://tempuri.org/IService/DoWorkResponse")>  _
        Sub DoWork()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/HelloWorld", ReplyAction:="http://tempuri.org/IService/HelloWorldResponse")>  _
        Function HelloWorld() As String
        
        ''' <summary>
        ''' GetUser looks a contact up by user name text, and GetUserById looks one up by numeric
        ''' id. Both return the whole ContactInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetUser", ReplyAction:="http://tempuri.org/IService/GetUserResponse")>  _
        Function GetUser(ByVal User As String) As ContactInfo
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetUserById", ReplyAction:="http://tempuri.org/IService/GetUserByIdResponse")>  _
        Function GetUserById(ByVal UserId As Integer) As ContactInfo
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ActivateUser", ReplyAction:="http://tempuri.org/IService/ActivateUserResponse")>  _
        Function ActivateUser(ByVal UserId As Integer) As ContactInfo
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactConfigurationIsValid", ReplyAction:="http://tempuri.org/IService/ContactConfigurationIsValidResponse")>  _
        Function ContactConfigurationIsValid(ByVal ContactInfo As ContactInfo) As Boolean
        
        ''' <summary>
        ''' ContactEmailExists and ContactUserNameExists answer only yes or no and send no contact
        ''' data back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactEmailExists", ReplyAction:="http://tempuri.org/IService/ContactEmailExistsResponse")>  _
        Function ContactEmailExists(ByVal Email As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/ContactUserNameExists", ReplyAction:="http://tempuri.org/IService/ContactUserNameExistsResponse")>  _
        Function ContactUserNameExists(ByVal UserName As String) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/SaveContact", ReplyAction:="http://tempuri.org/IService/SaveContactResponse")>  _
        Function SaveContact(ByVal ContactInfo As ContactInfo) As Integer
        
        ''' <summary>
        ''' The two integer arguments are positional, the Guardata user id first and the licence
        ''' order id second, and swapping them still compiles.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/RegisterGuardataPurchase", ReplyAction:="http://tempuri.org/IService/RegisterGuardataPurchaseResponse")>  _
        Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetGuardataConnectionInfo", ReplyAction:="http://tempuri.org/IService/GetGuardataConnectionInfoResponse")>  _
        Function GetGuardataConnectionInfo() As ConnectionInfo
        
    End Interface
    
    ''' <summary>
    ''' The client talks SOAP 1.1 over plain HTTP (BasicHttpBinding) to the address in My.Settings.
    ''' </summary>
    Partial Public Class ServiceClient
        
        Public Sub New()
            ' The address is read from the setting once, when the client is built, so a later
            ' change to My.Settings does not affect a client that already exists.
            MyBase.New(New System.ServiceModel.BasicHttpBinding(), New System.ServiceModel.EndpointAddress(Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings.Default.CHK_NETWinForms_GuardataService_Service))
        End Sub
    End Class
End Namespace

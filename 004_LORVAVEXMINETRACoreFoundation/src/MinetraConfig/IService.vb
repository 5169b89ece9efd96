Namespace MinetraConfig
''' <summary>
''' WCF contract of the Minetra configuration service. GetEmailAsync is the task-based pair of
''' GetEmail (same action), as svcutil writes them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"), _
 System.ServiceModel.ServiceContract(ConfigurationName:="MinetraConfig.IService")> _
Public Interface IService

    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/GetEmail", ReplyAction:="http://tempuri.org/IService/GetEmailResponse")> _
    Function GetEmail(ByVal code As String, ByVal license As String) As CLS_Email_Info

    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/GetEmail", ReplyAction:="http://tempuri.org/IService/GetEmailResponse")> _
    Function GetEmailAsync(ByVal code As String, ByVal license As String) As System.Threading.Tasks.Task(Of CLS_Email_Info)

End Interface
End Namespace

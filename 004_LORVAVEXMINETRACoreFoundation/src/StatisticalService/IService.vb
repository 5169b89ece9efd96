Namespace StatisticalService

''' <summary>
''' WCF contract of the statistical service. Each operation's *Async form is the task-based pair of
''' the same operation (same action), as svcutil writes them.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"),
 System.ServiceModel.ServiceContract(ConfigurationName:="StatisticalService.IService")>
Public Interface IService

    ''' <summary>
    ''' SubmitCheck sends one product check and receives an Integer back. The Action and ReplyAction
    ''' strings must match the service exactly.
    ''' </summary>
    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/SubmitCheck", ReplyAction:="http://tempuri.org/IService/SubmitCheckResponse")>
    Function SubmitCheck(ByVal check As CLS_ProductCheck_Info) As Integer

    ''' <summary>
    ''' This shares its Action and ReplyAction with SubmitCheck, so both map to the same operation
    ''' on the wire. The caller chooses between a blocking call and a task.
    ''' </summary>
    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/SubmitCheck", ReplyAction:="http://tempuri.org/IService/SubmitCheckResponse")>
    Function SubmitCheckAsync(ByVal check As CLS_ProductCheck_Info) As System.Threading.Tasks.Task(Of Integer)

    ''' <summary>
    ''' GetLastProductVerification sends a product name and a hash string and receives a Date.
    ''' </summary>
    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/GetLastProductVerification", ReplyAction:="http://tempuri.org/IService/GetLastProductVerificationResponse")>
    Function GetLastProductVerification(ByVal product_name As String, ByVal hash As String) As Date

    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/GetLastProductVerification", ReplyAction:="http://tempuri.org/IService/GetLastProductVerificationResponse")>
    Function GetLastProductVerificationAsync(ByVal product_name As String, ByVal hash As String) As System.Threading.Tasks.Task(Of Date)

    ''' <summary>
    ''' SaveStatistics sends all of its data as a single string and receives an array of integers.
    ''' The task-based form below carries the same action.
    ''' </summary>
    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/SaveStatistics", ReplyAction:="http://tempuri.org/IService/SaveStatisticsResponse")>
    Function SaveStatistics(ByVal datos As String) As Integer()

    <System.ServiceModel.OperationContract(Action:="http://tempuri.org/IService/SaveStatistics", ReplyAction:="http://tempuri.org/IService/SaveStatisticsResponse")>
    Function SaveStatisticsAsync(ByVal datos As String) As System.Threading.Tasks.Task(Of Integer())

End Interface

''' <summary>
''' The constructor CLS_StatisticalService calls: binding and address come from the support
''' service model.
''' </summary>
Partial Public Class ServiceClient

    ''' <summary>
    ''' The caller supplies both the binding and the address, and this overload passes them
    ''' unchanged to the base class.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

End Class

End Namespace

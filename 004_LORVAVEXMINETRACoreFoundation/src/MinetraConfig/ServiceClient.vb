' Calls the configuration service's GetEmail operation over WCF and returns one account's settings
' for a code and license, either synchronously or as a Task.
Imports System.ServiceModel


Namespace MinetraConfig
<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"), _
 System.Diagnostics.DebuggerStepThrough()> _
Public Class ServiceClient
    Inherits ServiceModel.ClientBase(Of LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.IService)
    Implements LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.IService

    ''' <summary>
    ''' Channel is created on first use from the endpoint configuration this client was built with.
    ''' Faults and communication errors from the service surface from this call.
    ''' </summary>
    Public Function GetEmail(ByVal code As String, ByVal license As String) As LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.CLS_Email_Info Implements LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.IService.GetEmail
        Return MyBase.Channel.GetEmail(code, license)
    End Function

    Public Function GetEmailAsync(ByVal code As String, ByVal license As String) As System.Threading.Tasks.Task(Of LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.CLS_Email_Info) Implements LORVAVEX.MINETRA.CoreFoundation.MinetraConfig.IService.GetEmailAsync
        Return MyBase.Channel.GetEmailAsync(code, license)
    End Function
End Class
End Namespace

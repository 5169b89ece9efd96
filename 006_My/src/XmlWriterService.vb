' A SOAP client proxy for a remote web service with six operations: JuntaTrozosXML, EscribeXML,
' EscribeXMLTemp, ExisteRPT, BorraXMLTemp and GetTemp. Each operation can be called three ways: as
' a blocking call, as a Begin/End pair, or as an event-based Async call that reports back through
' registered handlers. The constructor reads the endpoint URL from settings and turns on default
' credentials only for a localhost endpoint on port 1024 or higher. The URL and credential setters
' share a flag, so that automatic choice is undone when the URL moves elsewhere, unless the caller
' chose credentials explicitly. Async completions go through lazily bound SendOrPostCallback
' fields to private On...Completed methods, which wrap the results and raise handler delegates
' kept by lock-free Add/Remove methods.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

''' <summary>
''' WebServiceBinding gives the binding name and namespace that each SoapDocumentMethod below is
''' matched against. DebuggerStepThrough makes the debugger step over this class's code rather than
''' into it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ServicioEscribeXMLSoap", [Namespace]:="http://tempuri.org/WS_EscribeXML/Service1")>  _
Public NotInheritable Class XmlWriterService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' These six callback fields start as Nothing. Each one is bound by its operation's first Async
    ''' call and then reused for every later Async call of that operation on this instance.
    ''' </summary>
    Private JuntaTrozosXMLOperationCompleted As System.Threading.SendOrPostCallback
    
    Private EscribeXMLOperationCompleted As System.Threading.SendOrPostCallback
    
    Private EscribeXMLTempOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ExisteRPTOperationCompleted As System.Threading.SendOrPostCallback
    
    Private BorraXMLTempOperationCompleted As System.Threading.SendOrPostCallback
    
    Private GetTempOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' When False, SetServiceUrl may switch UseDefaultCredentials off when the URL moves from a
    ''' local endpoint to a non-local one. It becomes True once the caller uses
    ''' SetUseDefaultCredentials, or when the constructor finds a non-local URL.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    ''' <summary>
    ''' These six handler fields hold multicast delegates, or Nothing when nobody has subscribed.
    ''' They are changed only by the Add/Remove methods and read by the matching On...Completed
    ''' method.
    ''' </summary>
    Private juntaTrozosXMLCompletedHandler As JuntaTrozosXMLCompletedEventHandler
    
    Private escribeXMLCompletedHandler As EscribeXMLCompletedEventHandler
    
    Private escribeXMLTempCompletedHandler As EscribeXMLTempCompletedEventHandler
    
    Private existeRPTCompletedHandler As ExisteRPTCompletedEventHandler
    
    Private borraXMLTempCompletedHandler As BorraXMLTempCompletedEventHandler
    
    Private getTempCompletedHandler As GetTempCompletedEventHandler
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' This runs while the flag is still False, so the setter's credential check depends only
        ' on whatever Url the base class starts with and on the configured value.
        Me.SetServiceUrl(My.MySettings.GetInstance().ReportesX_WSxml_ServicioEscribeXML)
        If (Me.IsLocalFileSystemWebService(Me.GetServiceUrl()) = true) Then
            Me.SetUseDefaultCredentials(true)
            ' SetUseDefaultCredentials has just set the flag to True, so it is reset here. This
            ' marks the choice as automatic, letting a later SetServiceUrl to a remote host switch
            ' credentials off again.
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' With a non-local URL the flag is set to True, so later URL changes never clear
            ' UseDefaultCredentials on their own.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    Public Function GetServiceUrl() As String
        ' This is the base class's Url, the endpoint every Invoke, BeginInvoke and InvokeAsync
        ' call below is sent to.
        Return Me.Url
    End Function
    
    Public Sub SetServiceUrl(ByVal value As String)
        If (((Me.IsLocalFileSystemWebService(Me.Url) = true)  _
                    AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                    AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
            Me.UseDefaultCredentials = false
        End If
        ' The assignment comes after the check because the check needs the old Url.
        Me.Url = value
    End Sub
    
    Public Function GetUseDefaultCredentials() As Boolean
        Return Me.UseDefaultCredentials
    End Function
    
    Public Sub SetUseDefaultCredentials(ByVal value As Boolean)
        ' This is an explicit caller choice, so it is recorded in the flag. From then on
        ' SetServiceUrl leaves the credentials as they are, whatever URLs follow.
        Me.UseDefaultCredentials = value
        Me.useDefaultCredentialsSetExplicitly = true
    End Sub
    
    '''<remarks/>
    Public Sub AddJuntaTrozosXMLCompleted(ByVal handler As JuntaTrozosXMLCompletedEventHandler)
        ' This is a lock-free add. The code reads the field, builds a combined delegate, and
        ' CompareExchange stores it only if the field still holds the value that was read. If
        ' another thread changed the field in between, the loop retries with the newer value, so
        ' no concurrent subscription is lost. Combine with a Nothing previous simply returns the
        ' handler.
        Dim current As JuntaTrozosXMLCompletedEventHandler = Me.juntaTrozosXMLCompletedHandler
        Dim previous As JuntaTrozosXMLCompletedEventHandler
        Do
            previous = current
            Dim combined As JuntaTrozosXMLCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), JuntaTrozosXMLCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.juntaTrozosXMLCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveJuntaTrozosXMLCompleted(ByVal handler As JuntaTrozosXMLCompletedEventHandler)
        ' This is the same retry loop using Delegate.Remove. If the handler is not subscribed, the
        ' list comes back unchanged. Removing the only subscriber leaves the field as Nothing,
        ' which makes the completion callback skip raising anything.
        Dim current As JuntaTrozosXMLCompletedEventHandler = Me.juntaTrozosXMLCompletedHandler
        Dim previous As JuntaTrozosXMLCompletedEventHandler
        Do
            previous = current
            Dim remaining As JuntaTrozosXMLCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), JuntaTrozosXMLCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.juntaTrozosXMLCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub AddEscribeXMLCompleted(ByVal handler As EscribeXMLCompletedEventHandler)
        ' This uses the same compare-and-swap loop, on escribeXMLCompletedHandler. Adding the same
        ' delegate twice puts it in the list twice, and it then runs twice per completion.
        Dim current As EscribeXMLCompletedEventHandler = Me.escribeXMLCompletedHandler
        Dim previous As EscribeXMLCompletedEventHandler
        Do
            previous = current
            Dim combined As EscribeXMLCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), EscribeXMLCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXMLCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveEscribeXMLCompleted(ByVal handler As EscribeXMLCompletedEventHandler)
        ' When a delegate was added twice, one Remove call takes out only its last occurrence, so
        ' one call is needed per Add.
        Dim current As EscribeXMLCompletedEventHandler = Me.escribeXMLCompletedHandler
        Dim previous As EscribeXMLCompletedEventHandler
        Do
            previous = current
            Dim remaining As EscribeXMLCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), EscribeXMLCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXMLCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub AddEscribeXMLTempCompleted(ByVal handler As EscribeXMLTempCompletedEventHandler)
        ' This uses the compare-and-swap loop on escribeXMLTempCompletedHandler. Passing Nothing
        ' as the handler leaves the list as it was.
        Dim current As EscribeXMLTempCompletedEventHandler = Me.escribeXMLTempCompletedHandler
        Dim previous As EscribeXMLTempCompletedEventHandler
        Do
            previous = current
            Dim combined As EscribeXMLTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), EscribeXMLTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXMLTempCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveEscribeXMLTempCompleted(ByVal handler As EscribeXMLTempCompletedEventHandler)
        ' Removal here is again atomic with respect to concurrent Add calls on the same field. The
        ' loop ends only once its own CompareExchange has succeeded.
        Dim current As EscribeXMLTempCompletedEventHandler = Me.escribeXMLTempCompletedHandler
        Dim previous As EscribeXMLTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As EscribeXMLTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), EscribeXMLTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.escribeXMLTempCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub AddExisteRPTCompleted(ByVal handler As ExisteRPTCompletedEventHandler)
        ' This uses the compare-and-swap loop on existeRPTCompletedHandler. The handlers run in
        ' the order they were added.
        Dim current As ExisteRPTCompletedEventHandler = Me.existeRPTCompletedHandler
        Dim previous As ExisteRPTCompletedEventHandler
        Do
            previous = current
            Dim combined As ExisteRPTCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), ExisteRPTCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.existeRPTCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveExisteRPTCompleted(ByVal handler As ExisteRPTCompletedEventHandler)
        ' This uses the compare-and-swap loop on existeRPTCompletedHandler and removes one
        ' occurrence per call.
        Dim current As ExisteRPTCompletedEventHandler = Me.existeRPTCompletedHandler
        Dim previous As ExisteRPTCompletedEventHandler
        Do
            previous = current
            Dim remaining As ExisteRPTCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), ExisteRPTCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.existeRPTCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub AddBorraXMLTempCompleted(ByVal handler As BorraXMLTempCompletedEventHandler)
        ' This uses the compare-and-swap loop on borraXMLTempCompletedHandler. Handlers added
        ' after a call was started still receive that call's completion, because the field is read
        ' only when the call completes.
        Dim current As BorraXMLTempCompletedEventHandler = Me.borraXMLTempCompletedHandler
        Dim previous As BorraXMLTempCompletedEventHandler
        Do
            previous = current
            Dim combined As BorraXMLTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), BorraXMLTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.borraXMLTempCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveBorraXMLTempCompleted(ByVal handler As BorraXMLTempCompletedEventHandler)
        ' This uses the compare-and-swap loop on borraXMLTempCompletedHandler. A handler removed
        ' before completion is not invoked for it.
        Dim current As BorraXMLTempCompletedEventHandler = Me.borraXMLTempCompletedHandler
        Dim previous As BorraXMLTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As BorraXMLTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), BorraXMLTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.borraXMLTempCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub AddGetTempCompleted(ByVal handler As GetTempCompletedEventHandler)
        ' This uses the compare-and-swap loop on getTempCompletedHandler.
        Dim current As GetTempCompletedEventHandler = Me.getTempCompletedHandler
        Dim previous As GetTempCompletedEventHandler
        Do
            previous = current
            Dim combined As GetTempCompletedEventHandler = CType(System.Delegate.Combine(previous, handler), GetTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.getTempCompletedHandler, combined, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    Public Sub RemoveGetTempCompleted(ByVal handler As GetTempCompletedEventHandler)
        ' This uses the compare-and-swap loop on getTempCompletedHandler. Removing an unknown
        ' handler has no effect.
        Dim current As GetTempCompletedEventHandler = Me.getTempCompletedHandler
        Dim previous As GetTempCompletedEventHandler
        Do
            previous = current
            Dim remaining As GetTempCompletedEventHandler = CType(System.Delegate.Remove(previous, handler), GetTempCompletedEventHandler)
            current = System.Threading.Interlocked.CompareExchange(Me.getTempCompletedHandler, remaining, previous)
        Loop While current IsNot previous
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/JuntaTrozosXML", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function JuntaTrozosXML(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String) As Boolean
        ' Invoke serializes the three strings, in this order, into the wrapped request element and
        ' blocks until the response arrives. The array order must match the parameter order,
        ' because the framework pairs array elements with the method's parameters by position.
        ' SOAP faults and transport errors surface as exceptions from this call.
        Dim results() As Object = Me.Invoke("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp})
        ' The first result element holds the service's Boolean return value.
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Function BeginJuntaTrozosXML(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This starts the request and returns at once. The IAsyncResult must later be passed to
        ' EndJuntaTrozosXML on this same instance to get the result.
        Return Me.BeginInvoke("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndJuntaTrozosXML(ByVal asyncResult As System.IAsyncResult) As Boolean
        ' EndInvoke blocks if the call has not finished yet. Any error from the request is thrown
        ' here rather than from the Begin call.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub JuntaTrozosXMLAsync(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String)
        ' This overload passes Nothing as userState, so the completion arguments carry Nothing in
        ' UserState.
        Me.JuntaTrozosXMLAsync(Nombre, NombreOriginal, NombreArchTemp, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub JuntaTrozosXMLAsync(ByVal Nombre As String, ByVal NombreOriginal As String, ByVal NombreArchTemp As String, ByVal userState As Object)
        ' The callback is bound once and then reused, so repeated Async calls do not allocate a
        ' new delegate each time.
        If (Me.JuntaTrozosXMLOperationCompleted Is Nothing) Then
            Me.JuntaTrozosXMLOperationCompleted = AddressOf Me.OnJuntaTrozosXMLOperationCompleted
        End If
        ' When the request finishes, fails or is canceled, the framework calls the callback with
        ' an InvokeCompletedEventArgs. It carries the results, the error, the cancel flag and
        ' userState.
        Me.InvokeAsync("JuntaTrozosXML", New Object() {Nombre, NombreOriginal, NombreArchTemp}, Me.JuntaTrozosXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OnJuntaTrozosXMLOperationCompleted(ByVal arg As Object)
        ' If nobody has subscribed, the completion is dropped and its result or error goes unseen.
        If (Not (Me.juntaTrozosXMLCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The field is copied to a local before invoking. A concurrent Remove between the
            ' check and the call therefore cannot turn the invoked reference into Nothing.
            Dim handler As JuntaTrozosXMLCompletedEventHandler = Me.juntaTrozosXMLCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' The framework's results are wrapped in BoolCompletedEventArgs, with the same
                ' Error, Cancelled and UserState values.
                handler.Invoke(Me, New BoolCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/EscribeXML", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EscribeXML(ByVal DS As System.Data.DataSet, ByVal Nombre As String) As Boolean
        ' The DataSet and the name go in the argument array, and the SOAP framework serializes the
        ' DataSet into the request body. The response's first element is read as Boolean.
        Dim results() As Object = Me.Invoke("EscribeXML", New Object() {DS, Nombre})
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Function BeginEscribeXML(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This is the asynchronous start of EscribeXML, taking the same argument order as the
        ' blocking call.
        Return Me.BeginInvoke("EscribeXML", New Object() {DS, Nombre}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndEscribeXML(ByVal asyncResult As System.IAsyncResult) As Boolean
        ' Errors from the EscribeXML request are thrown here.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub EscribeXMLAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String)
        ' This forwards with a Nothing userState.
        Me.EscribeXMLAsync(DS, Nombre, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub EscribeXMLAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal userState As Object)
        ' The EscribeXML callback is bound lazily on first use.
        If (Me.EscribeXMLOperationCompleted Is Nothing) Then
            Me.EscribeXMLOperationCompleted = AddressOf Me.OnEscribeXMLOperationCompleted
        End If
        ' Completion is reported to OnEscribeXMLOperationCompleted.
        Me.InvokeAsync("EscribeXML", New Object() {DS, Nombre}, Me.EscribeXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OnEscribeXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.escribeXMLCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The handler is copied to a local for the same reason as in the JuntaTrozosXML
            ' completion.
            Dim handler As EscribeXMLCompletedEventHandler = Me.escribeXMLCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' Unlike JuntaTrozosXML, this operation's results are wrapped in
                ' EscribeXMLCompletedEventArgs.
                handler.Invoke(Me, New EscribeXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/EscribeXMLTemp", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function EscribeXMLTemp(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String) As Boolean
        ' Three arguments are sent: the DataSet, Nombre and Temp, in that positional order.
        Dim results() As Object = Me.Invoke("EscribeXMLTemp", New Object() {DS, Nombre, Temp})
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Function BeginEscribeXMLTemp(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This is the Begin form of EscribeXMLTemp and must be paired with EndEscribeXMLTemp.
        Return Me.BeginInvoke("EscribeXMLTemp", New Object() {DS, Nombre, Temp}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndEscribeXMLTemp(ByVal asyncResult As System.IAsyncResult) As Boolean
        ' This blocks until EscribeXMLTemp completes and rethrows its error, if any.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub EscribeXMLTempAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String)
        ' This forwards with a Nothing userState.
        Me.EscribeXMLTempAsync(DS, Nombre, Temp, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub EscribeXMLTempAsync(ByVal DS As System.Data.DataSet, ByVal Nombre As String, ByVal Temp As String, ByVal userState As Object)
        ' The EscribeXMLTemp callback is bound lazily.
        If (Me.EscribeXMLTempOperationCompleted Is Nothing) Then
            Me.EscribeXMLTempOperationCompleted = AddressOf Me.OnEscribeXMLTempOperationCompleted
        End If
        ' Completion is routed to OnEscribeXMLTempOperationCompleted.
        Me.InvokeAsync("EscribeXMLTemp", New Object() {DS, Nombre, Temp}, Me.EscribeXMLTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnEscribeXMLTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.escribeXMLTempCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            Dim handler As EscribeXMLTempCompletedEventHandler = Me.escribeXMLTempCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' The results are wrapped in EscribeXMLTempCompletedEventArgs.
                handler.Invoke(Me, New EscribeXMLTempCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/ExisteRPT", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function ExisteRPT(ByVal Nombre As String) As Boolean
        ' A single string argument is sent, and the Boolean reply is returned directly.
        Dim results() As Object = Me.Invoke("ExisteRPT", New Object() {Nombre})
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Function BeginExisteRPT(ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This starts ExisteRPT without blocking.
        Return Me.BeginInvoke("ExisteRPT", New Object() {Nombre}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndExisteRPT(ByVal asyncResult As System.IAsyncResult) As Boolean
        ' This completes ExisteRPT and rethrows any error.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub ExisteRPTAsync(ByVal Nombre As String)
        ' This forwards with a Nothing userState.
        Me.ExisteRPTAsync(Nombre, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub ExisteRPTAsync(ByVal Nombre As String, ByVal userState As Object)
        ' The ExisteRPT callback is bound lazily.
        If (Me.ExisteRPTOperationCompleted Is Nothing) Then
            Me.ExisteRPTOperationCompleted = AddressOf Me.OnExisteRPTOperationCompleted
        End If
        ' Completion is routed to OnExisteRPTOperationCompleted.
        Me.InvokeAsync("ExisteRPT", New Object() {Nombre}, Me.ExisteRPTOperationCompleted, userState)
    End Sub
    
    Private Sub OnExisteRPTOperationCompleted(ByVal arg As Object)
        If (Not (Me.existeRPTCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            Dim handler As ExisteRPTCompletedEventHandler = Me.existeRPTCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' The results are wrapped in ExisteRPTCompletedEventArgs.
                handler.Invoke(Me, New ExisteRPTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/BorraXMLTemp", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function BorraXMLTemp(ByVal Nombre As String, ByVal Temp As String) As Boolean
        ' Two strings are sent, Nombre and then Temp, and the reply is read as Boolean.
        Dim results() As Object = Me.Invoke("BorraXMLTemp", New Object() {Nombre, Temp})
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Function BeginBorraXMLTemp(ByVal Nombre As String, ByVal Temp As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This starts BorraXMLTemp without blocking.
        Return Me.BeginInvoke("BorraXMLTemp", New Object() {Nombre, Temp}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndBorraXMLTemp(ByVal asyncResult As System.IAsyncResult) As Boolean
        ' This completes BorraXMLTemp and rethrows any error.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),Boolean)
    End Function
    
    '''<remarks/>
    Public Overloads Sub BorraXMLTempAsync(ByVal Nombre As String, ByVal Temp As String)
        ' This forwards with a Nothing userState.
        Me.BorraXMLTempAsync(Nombre, Temp, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub BorraXMLTempAsync(ByVal Nombre As String, ByVal Temp As String, ByVal userState As Object)
        ' The BorraXMLTemp callback is bound lazily.
        If (Me.BorraXMLTempOperationCompleted Is Nothing) Then
            Me.BorraXMLTempOperationCompleted = AddressOf Me.OnBorraXMLTempOperationCompleted
        End If
        ' Completion is routed to OnBorraXMLTempOperationCompleted.
        Me.InvokeAsync("BorraXMLTemp", New Object() {Nombre, Temp}, Me.BorraXMLTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnBorraXMLTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.borraXMLTempCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            Dim handler As BorraXMLTempCompletedEventHandler = Me.borraXMLTempCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' The results are wrapped in BorraXMLTempCompletedEventArgs.
                handler.Invoke(Me, New BorraXMLTempCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WS_EscribeXML/Service1/GetTemp", RequestNamespace:="http://tempuri.org/WS_EscribeXML/Service1", ResponseNamespace:="http://tempuri.org/WS_EscribeXML/Service1", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetTemp(ByVal Nombre As String) As String
        ' This is the only operation here with a String reply. CType leaves Nothing as Nothing if
        ' the first result element is Nothing.
        Dim results() As Object = Me.Invoke("GetTemp", New Object() {Nombre})
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Function BeginGetTemp(ByVal Nombre As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        ' This starts GetTemp without blocking.
        Return Me.BeginInvoke("GetTemp", New Object() {Nombre}, callback, asyncState)
    End Function
    
    '''<remarks/>
    Public Function EndGetTemp(ByVal asyncResult As System.IAsyncResult) As String
        ' This completes GetTemp, returns its string and rethrows any error.
        Dim results() As Object = Me.EndInvoke(asyncResult)
        Return CType(results(0),String)
    End Function
    
    '''<remarks/>
    Public Overloads Sub GetTempAsync(ByVal Nombre As String)
        ' This forwards with a Nothing userState.
        Me.GetTempAsync(Nombre, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub GetTempAsync(ByVal Nombre As String, ByVal userState As Object)
        ' The GetTemp callback is bound lazily.
        If (Me.GetTempOperationCompleted Is Nothing) Then
            Me.GetTempOperationCompleted = AddressOf Me.OnGetTempOperationCompleted
        End If
        ' Completion is routed to OnGetTempOperationCompleted.
        Me.InvokeAsync("GetTemp", New Object() {Nombre}, Me.GetTempOperationCompleted, userState)
    End Sub
    
    Private Sub OnGetTempOperationCompleted(ByVal arg As Object)
        If (Not (Me.getTempCompletedHandler) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            Dim handler As GetTempCompletedEventHandler = Me.getTempCompletedHandler
            If (Not (handler) Is Nothing) Then
                ' The results are wrapped in StringCompletedEventArgs, matching the String return
                ' type.
                handler.Invoke(Me, New StringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End If
    End Sub
    
    '''<remarks/>
    Public Sub CancelPendingCalls(ByVal userState As Object)
        ' This cancels a pending ...Async call started with this same userState object, and that
        ' call's handler then sees Cancelled set. It has no effect on Begin/End or blocking calls.
        Me.CancelAsync(userState)
    End Sub
    
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        ' A Nothing or String.Empty URL counts as not local, and no Uri is built for it.
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        ' A string that is not an absolute URI makes this constructor throw, and the exception
        ' reaches the constructor or SetServiceUrl caller.
        Dim wsUri As System.Uri = New System.Uri(url)
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class

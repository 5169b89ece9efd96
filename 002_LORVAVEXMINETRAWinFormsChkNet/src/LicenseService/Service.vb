' Wraps a remote SOAP service as a .NET client class that sends each request over HTTP through
' SoapHttpClientProtocol. Every operation comes in a blocking form and an event-based form. The
' blocking form packs its arguments, in order, into an object array, calls Invoke, and casts the
' first element of the returned array. The event-based form calls InvokeAsync with a callback that
' is created on first use and kept in a private field; when the call finishes, that callback wraps
' the outcome in typed event args and raises the matching Completed event. The constructor reads
' the endpoint from application settings, and the shadowed Url and UseDefaultCredentials
' properties share a flag that decides whether default credentials turned on for a local endpoint
' are turned off again when the endpoint moves away from it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenseService

    ''' <summary>
    ''' The attributes bind the class to the binding named ServiceSoap and make the debugger step
    ''' over its members. The base class supplies Invoke, InvokeAsync, CancelAsync, Url and
    ''' UseDefaultCredentials, which every method below relies on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")> _
    Public Class [Service]
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Holds one completion callback per operation, and the same holds for each field down to
        ''' the credentials flag. A field stays Nothing until that operation's first async call
        ''' creates the delegate, and later calls reuse the same delegate.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Like the other callback fields, this one is written only by its Async overload and is
        ''' read back as the callback argument to InvokeAsync.
        ''' </summary>
        Private GetSerialTableOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateVerificationDataOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientTableForLicenseOperationCompleted As System.Threading.SendOrPostCallback

        Private GetProjectTableForSerialOperationCompleted As System.Threading.SendOrPostCallback

        Private GetProjectAllInfoTableOperationCompleted As System.Threading.SendOrPostCallback

        Private GetProjectDatabaseUsesOperationCompleted As System.Threading.SendOrPostCallback

        Private DeleteProjectOperationCompleted As System.Threading.SendOrPostCallback

        Private CreateProjectOperationCompleted As System.Threading.SendOrPostCallback

        Private RegisterCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private ExisteCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private TieneFoliosActivosOperationCompleted As System.Threading.SendOrPostCallback

        Private PuedeTibrarCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private RecuperaCFDIOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenCategoriasDeBibliotecasOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenLicenciasBibliotecasOperationCompleted As System.Threading.SendOrPostCallback

        Private ObtenProyectosBibliotecasOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' This is False only when the constructor turned on default credentials because the
        ''' configured endpoint is local. Any explicit set of UseDefaultCredentials, or a non-local
        ''' endpoint at construction, makes it True, and nothing in this class sets it back to
        ''' False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Setting Me.Url here goes through the shadowed Url setter. That setter changes
        ''' credentials only when the previous base URL already passed the local test, so in effect
        ''' this call just stores the configured endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application's settings. A value that is not an absolute
            ' URI makes the local check below throw UriFormatException, so construction fails.
            Me.Url = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings.Default.CHK_NETWinForms_LicenseService_Service
            ' Take a configured URL whose host is localhost and whose port is 8080: the port is at
            ' least 1024 and the host matches, so default credentials are turned on. The flag
            ' stays False to record that the class chose this on its own.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows hides the base Url, so this logic runs only when the object is used through this
        ''' type. Code holding a base-class reference sets the base Url directly and skips the
        ''' credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The rule has three parts: the current endpoint is local, its default credentials
                ' were turned on automatically, and the new endpoint is not local. Only then are
                ' credentials cleared. For example, moving from localhost:8080 to a remote host on
                ' port 443 turns them off. Moving back to localhost afterwards does not turn them
                ' on again, because the flag is still False and no branch sets them to True.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true) _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false)) _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing to MyBase avoids the shadowed UseDefaultCredentials setter, which
                    ' would mark the choice as explicit and stop later Url changes from applying
                    ' this rule.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is replaced only after the check, because the check has to test the
                ' old endpoint held in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning through this property counts as an explicit choice. From then on, Url changes
        ''' leave the credential setting as the caller set it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each Completed event is raised only from its matching On...OperationCompleted handler.
        ''' Handlers must be attached before the Async call starts, because a call that finishes
        ''' with no subscriber is dropped.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler

        Public Event GetSerialTableCompleted As GetSerialTableCompletedEventHandler

        Public Event UpdateVerificationDataCompleted As UpdateVerificationDataCompletedEventHandler

        Public Event GetClientTableForLicenseCompleted As GetClientTableForLicenseCompletedEventHandler

        Public Event GetProjectTableForSerialCompleted As GetProjectTableForSerialCompletedEventHandler

        Public Event GetProjectAllInfoTableCompleted As GetProjectAllInfoTableCompletedEventHandler

        Public Event GetProjectDatabaseUsesCompleted As GetProjectDatabaseUsesCompletedEventHandler

        Public Event DeleteProjectCompleted As DeleteProjectCompletedEventHandler

        Public Event CreateProjectCompleted As CreateProjectCompletedEventHandler

        Public Event RegisterCFDICompleted As RegisterCFDICompletedEventHandler

        Public Event ExisteCFDICompleted As ExisteCFDICompletedEventHandler

        Public Event TieneFoliosActivosCompleted As TieneFoliosActivosCompletedEventHandler

        Public Event PuedeTibrarCFDICompleted As PuedeTibrarCFDICompletedEventHandler

        Public Event RecuperaCFDICompleted As RecuperaCFDICompletedEventHandler

        Public Event ObtenCategoriasDeBibliotecasCompleted As ObtenCategoriasDeBibliotecasCompletedEventHandler

        Public Event ObtenLicenciasBibliotecasCompleted As ObtenLicenciasBibliotecasCompletedEventHandler

        Public Event ObtenProyectosBibliotecasCompleted As ObtenProyectosBibliotecasCompletedEventHandler

        ''' <summary>
        ''' The attribute maps the method to its SOAPAction and sends it as document/literal with
        ''' wrapped parameters, so the request element is named after the operation. Every operation
        ''' below is declared the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function HelloWorld() As String
            ' An upper bound of -1 makes an empty array, so the request has no parameters. Invoke
            ' blocks until the response arrives, and a SOAP fault or transport failure comes back
            ' as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Element 0 of the results array holds the operation's return value.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' This overload passes Nothing as the user state, so the call cannot be told apart from
        ''' other calls by state or targeted later by CancelAsync with a state object.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub

        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The delegate is created once and stored, so every later HelloWorldAsync call passes
            ' the same callback instance.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class later calls the callback with
            ' InvokeCompletedEventArgs carrying the results, any Error, the Cancelled flag and
            ' this userState.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The base class passes the argument as Object, so it is cast back before its parts are
        ''' forwarded.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the backing field that Visual Basic creates for the
            ' event. When no handler is attached it is Nothing and the outcome is discarded,
            ' including any error.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole results array is passed on with Error, Cancelled and UserState. A
                ' handler should check Error and Cancelled before reading a result, because no
                ' result exists when the call failed.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The single SerialKey string becomes the only child of the wrapped request element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSerialTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSerialTable(ByVal SerialKey As String) As System.Data.DataTable
            ' New Object(0) declares an upper bound of 0, which makes a one-element array holding
            ' SerialKey.
            Dim results() As Object = Me.Invoke("GetSerialTable", New Object(0) {SerialKey})
            ' The DataTable is rebuilt from the XML in the response. If the response carries no
            ' table, CType turns Nothing into Nothing rather than throwing, so callers should test
            ' for it.
            Return CType(results(0), System.Data.DataTable)
        End Function

        ''' <summary>
        ''' This overload delegates to the two-argument form with Nothing as state, as every short
        ''' Async overload here does.
        ''' </summary>
        Public Overloads Sub GetSerialTableAsync(ByVal SerialKey As String)
            Me.GetSerialTableAsync(SerialKey, Nothing)
        End Sub

        Public Overloads Sub GetSerialTableAsync(ByVal SerialKey As String, ByVal userState As Object)
            ' The callback is created lazily and then reused, so concurrent GetSerialTableAsync
            ' calls all report through the same handler and are told apart only by their
            ' userState.
            If (Me.GetSerialTableOperationCompleted Is Nothing) Then
                Me.GetSerialTableOperationCompleted = AddressOf Me.OnGetSerialTableOperationCompleted
            End If
            Me.InvokeAsync("GetSerialTable", New Object(0) {SerialKey}, Me.GetSerialTableOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' This handler runs once per finished GetSerialTableAsync call, whether the call
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGetSerialTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSerialTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSerialTableCompleted(Me, New GetSerialTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The integer LicenseId is sent as the only parameter, and the response is read as a
        ''' single Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateVerificationData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateVerificationData(ByVal LicenseId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("UpdateVerificationData", New Object(0) {LicenseId})
            ' CType(Nothing, Boolean) yields False, so an empty return element reads the same as
            ' an explicit False.
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub UpdateVerificationDataAsync(ByVal LicenseId As Integer)
            Me.UpdateVerificationDataAsync(LicenseId, Nothing)
        End Sub

        ''' <summary>
        ''' Arguments are boxed into the array in the same order as the synchronous call, so both
        ''' paths send identical requests.
        ''' </summary>
        Public Overloads Sub UpdateVerificationDataAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.UpdateVerificationDataOperationCompleted Is Nothing) Then
                Me.UpdateVerificationDataOperationCompleted = AddressOf Me.OnUpdateVerificationDataOperationCompleted
            End If
            Me.InvokeAsync("UpdateVerificationData", New Object(0) {LicenseId}, Me.UpdateVerificationDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' As with the other handlers, a missing subscriber means the Boolean outcome is never
        ''' seen.
        ''' </summary>
        Private Sub OnUpdateVerificationDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateVerificationDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateVerificationDataCompleted(Me, New UpdateVerificationDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetClientTableForLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetClientTableForLicense(ByVal LicenseId As Integer) As System.Data.DataTable
            ' The license number is boxed into a one-element array, and the table that comes back
            ' is cast directly with no check on its columns.
            Dim results() As Object = Me.Invoke("GetClientTableForLicense", New Object(0) {LicenseId})
            Return CType(results(0), System.Data.DataTable)
        End Function

        Public Overloads Sub GetClientTableForLicenseAsync(ByVal LicenseId As Integer)
            Me.GetClientTableForLicenseAsync(LicenseId, Nothing)
        End Sub

        ''' <summary>
        ''' The userState given here comes back unchanged in the event args, which lets a caller
        ''' match each result to its request.
        ''' </summary>
        Public Overloads Sub GetClientTableForLicenseAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.GetClientTableForLicenseOperationCompleted Is Nothing) Then
                Me.GetClientTableForLicenseOperationCompleted = AddressOf Me.OnGetClientTableForLicenseOperationCompleted
            End If
            Me.InvokeAsync("GetClientTableForLicense", New Object(0) {LicenseId}, Me.GetClientTableForLicenseOperationCompleted, userState)
        End Sub

        Private Sub OnGetClientTableForLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetClientTableForLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetClientTableForLicenseCompleted(Me, New GetClientTableForLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as GetSerialTable: a string key goes in and a DataTable comes out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectTableForSerial", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetProjectTableForSerial(ByVal SerialKey As String) As System.Data.DataTable
            ' A Nothing SerialKey is still placed in the array, and what the service then receives
            ' is decided by the serializer and the service, not by this class.
            Dim results() As Object = Me.Invoke("GetProjectTableForSerial", New Object(0) {SerialKey})
            Return CType(results(0), System.Data.DataTable)
        End Function

        Public Overloads Sub GetProjectTableForSerialAsync(ByVal SerialKey As String)
            Me.GetProjectTableForSerialAsync(SerialKey, Nothing)
        End Sub

        Public Overloads Sub GetProjectTableForSerialAsync(ByVal SerialKey As String, ByVal userState As Object)
            If (Me.GetProjectTableForSerialOperationCompleted Is Nothing) Then
                Me.GetProjectTableForSerialOperationCompleted = AddressOf Me.OnGetProjectTableForSerialOperationCompleted
            End If
            Me.InvokeAsync("GetProjectTableForSerial", New Object(0) {SerialKey}, Me.GetProjectTableForSerialOperationCompleted, userState)
        End Sub

        Private Sub OnGetProjectTableForSerialOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectTableForSerialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectTableForSerialCompleted(Me, New GetProjectTableForSerialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The project number goes out as an integer and the response is cast to a DataTable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectAllInfoTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetProjectAllInfoTable(ByVal ProjectId As Integer) As System.Data.DataTable
            Dim results() As Object = Me.Invoke("GetProjectAllInfoTable", New Object(0) {ProjectId})
            Return CType(results(0), System.Data.DataTable)
        End Function

        Public Overloads Sub GetProjectAllInfoTableAsync(ByVal ProjectId As Integer)
            Me.GetProjectAllInfoTableAsync(ProjectId, Nothing)
        End Sub

        Public Overloads Sub GetProjectAllInfoTableAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.GetProjectAllInfoTableOperationCompleted Is Nothing) Then
                Me.GetProjectAllInfoTableOperationCompleted = AddressOf Me.OnGetProjectAllInfoTableOperationCompleted
            End If
            Me.InvokeAsync("GetProjectAllInfoTable", New Object(0) {ProjectId}, Me.GetProjectAllInfoTableOperationCompleted, userState)
        End Sub

        Private Sub OnGetProjectAllInfoTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectAllInfoTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectAllInfoTableCompleted(Me, New GetProjectAllInfoTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation returns an Integer. CType(Nothing, Integer) gives 0, so a missing value
        ''' cannot be told apart from a real count of zero.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectDatabaseUses", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetProjectDatabaseUses(ByVal ProjectId As Integer) As Integer
            Dim results() As Object = Me.Invoke("GetProjectDatabaseUses", New Object(0) {ProjectId})
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub GetProjectDatabaseUsesAsync(ByVal ProjectId As Integer)
            Me.GetProjectDatabaseUsesAsync(ProjectId, Nothing)
        End Sub

        ''' <summary>
        ''' The callback field for this operation is set on the first async call and kept for the
        ''' life of the object.
        ''' </summary>
        Public Overloads Sub GetProjectDatabaseUsesAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.GetProjectDatabaseUsesOperationCompleted Is Nothing) Then
                Me.GetProjectDatabaseUsesOperationCompleted = AddressOf Me.OnGetProjectDatabaseUsesOperationCompleted
            End If
            Me.InvokeAsync("GetProjectDatabaseUses", New Object(0) {ProjectId}, Me.GetProjectDatabaseUsesOperationCompleted, userState)
        End Sub

        Private Sub OnGetProjectDatabaseUsesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectDatabaseUsesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectDatabaseUsesCompleted(Me, New GetProjectDatabaseUsesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The response Boolean is passed back unchanged. This class attaches no meaning to True or
        ''' False beyond casting.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteProject(ByVal ProjectId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("DeleteProject", New Object(0) {ProjectId})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer)
            Me.DeleteProjectAsync(ProjectId, Nothing)
        End Sub

        ''' <summary>
        ''' ProjectId is boxed into the request array. Nothing on the client side checks its range,
        ''' so zero or negative values go to the service as they are.
        ''' </summary>
        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.DeleteProjectOperationCompleted Is Nothing) Then
                Me.DeleteProjectOperationCompleted = AddressOf Me.OnDeleteProjectOperationCompleted
            End If
            Me.InvokeAsync("DeleteProject", New Object(0) {ProjectId}, Me.DeleteProjectOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProjectCompleted(Me, New DeleteProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Nine string parameters go out in declaration order. Renaming or reordering them changes
        ''' the request elements the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function CreateProject(ByVal SerialKey As String, ByVal ProjectName As String, ByVal ProjectCode As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PasswordDatabase As String, ByVal WelraviaDatabase As String) As Integer
            ' New Object(8) makes nine slots, one per parameter from SerialKey to
            ' WelraviaDatabase. The array order must match the parameter list in the signature,
            ' because the base class pairs array values with the method's parameters by position.
            Dim results() As Object = Me.Invoke("CreateProject", New Object(8) {SerialKey, ProjectName, ProjectCode, Server, UserName, Password, EbookDatabase, PasswordDatabase, WelraviaDatabase})
            ' The Integer result is cast from element 0, and a missing value becomes 0.
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub CreateProjectAsync(ByVal SerialKey As String, ByVal ProjectName As String, ByVal ProjectCode As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PasswordDatabase As String, ByVal WelraviaDatabase As String)
            Me.CreateProjectAsync(SerialKey, ProjectName, ProjectCode, Server, UserName, Password, EbookDatabase, PasswordDatabase, WelraviaDatabase, Nothing)
        End Sub

        ''' <summary>
        ''' The async form builds the same nine-element array, so a change to the parameter list has
        ''' to be made in the signature, in both Async overloads and in both array literals.
        ''' </summary>
        Public Overloads Sub CreateProjectAsync(ByVal SerialKey As String, ByVal ProjectName As String, ByVal ProjectCode As String, ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal EbookDatabase As String, ByVal PasswordDatabase As String, ByVal WelraviaDatabase As String, ByVal userState As Object)
            If (Me.CreateProjectOperationCompleted Is Nothing) Then
                Me.CreateProjectOperationCompleted = AddressOf Me.OnCreateProjectOperationCompleted
            End If
            Me.InvokeAsync("CreateProject", New Object(8) {SerialKey, ProjectName, ProjectCode, Server, UserName, Password, EbookDatabase, PasswordDatabase, WelraviaDatabase}, Me.CreateProjectOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The created value reaches subscribers only through CreateProjectCompletedEventArgs,
        ''' built from the raw results array.
        ''' </summary>
        Private Sub OnCreateProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateProjectCompleted(Me, New CreateProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CFDIInfo is an object of type CLS_CFDIInfo that is serialized as the single wrapped
        ''' parameter, so its serializable members determine the request body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterCFDI", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RegisterCFDI(ByVal CFDIInfo As CLS_CFDIInfo) As Boolean
            ' A Nothing CFDIInfo is still placed in the array, and the serializer, not this class,
            ' decides what is sent for it.
            Dim results() As Object = Me.Invoke("RegisterCFDI", New Object(0) {CFDIInfo})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub RegisterCFDIAsync(ByVal CFDIInfo As CLS_CFDIInfo)
            Me.RegisterCFDIAsync(CFDIInfo, Nothing)
        End Sub

        ''' <summary>
        ''' The argument object is held in the request array until InvokeAsync serializes it.
        ''' Changing it while a call is pending may change what is sent.
        ''' </summary>
        Public Overloads Sub RegisterCFDIAsync(ByVal CFDIInfo As CLS_CFDIInfo, ByVal userState As Object)
            If (Me.RegisterCFDIOperationCompleted Is Nothing) Then
                Me.RegisterCFDIOperationCompleted = AddressOf Me.OnRegisterCFDIOperationCompleted
            End If
            Me.InvokeAsync("RegisterCFDI", New Object(0) {CFDIInfo}, Me.RegisterCFDIOperationCompleted, userState)
        End Sub

        Private Sub OnRegisterCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterCFDICompleted(Me, New RegisterCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The three values EmisorRfc, Serie and Folio are sent in that order. Folio is a Long,
        ''' which gives it the full 64-bit range.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExisteCFDI", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ExisteCFDI(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long) As Boolean
            ' New Object(2) holds three elements, and Folio is boxed as Long, so it is serialized
            ' as a 64-bit integer.
            Dim results() As Object = Me.Invoke("ExisteCFDI", New Object(2) {EmisorRfc, Serie, Folio})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub ExisteCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long)
            Me.ExisteCFDIAsync(EmisorRfc, Serie, Folio, Nothing)
        End Sub

        ''' <summary>
        ''' The same three arguments as the sync call are packed for the async request, followed by
        ''' the caller's state.
        ''' </summary>
        Public Overloads Sub ExisteCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long, ByVal userState As Object)
            If (Me.ExisteCFDIOperationCompleted Is Nothing) Then
                Me.ExisteCFDIOperationCompleted = AddressOf Me.OnExisteCFDIOperationCompleted
            End If
            Me.InvokeAsync("ExisteCFDI", New Object(2) {EmisorRfc, Serie, Folio}, Me.ExisteCFDIOperationCompleted, userState)
        End Sub

        Private Sub OnExisteCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExisteCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExisteCFDICompleted(Me, New ExisteCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation uses the same three-key request as ExisteCFDI but calls a different
        ''' action, so a mistake in the action name would send the same keys to the wrong operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TieneFoliosActivos", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function TieneFoliosActivos(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long) As Boolean
            ' The Boolean is taken from element 0, and a missing value reads as False.
            Dim results() As Object = Me.Invoke("TieneFoliosActivos", New Object(2) {EmisorRfc, Serie, Folio})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub TieneFoliosActivosAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long)
            Me.TieneFoliosActivosAsync(EmisorRfc, Serie, Folio, Nothing)
        End Sub

        Public Overloads Sub TieneFoliosActivosAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long, ByVal userState As Object)
            If (Me.TieneFoliosActivosOperationCompleted Is Nothing) Then
                Me.TieneFoliosActivosOperationCompleted = AddressOf Me.OnTieneFoliosActivosOperationCompleted
            End If
            Me.InvokeAsync("TieneFoliosActivos", New Object(2) {EmisorRfc, Serie, Folio}, Me.TieneFoliosActivosOperationCompleted, userState)
        End Sub

        Private Sub OnTieneFoliosActivosOperationCompleted(ByVal arg As Object)
            If (Not (Me.TieneFoliosActivosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TieneFoliosActivosCompleted(Me, New TieneFoliosActivosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the other checks on the same three keys, this operation returns a String rather
        ''' than a Boolean, so its answer has to be read as text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PuedeTibrarCFDI", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function PuedeTibrarCFDI(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long) As String
            ' A missing string result comes back as Nothing, not as an empty string.
            Dim results() As Object = Me.Invoke("PuedeTibrarCFDI", New Object(2) {EmisorRfc, Serie, Folio})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub PuedeTibrarCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long)
            Me.PuedeTibrarCFDIAsync(EmisorRfc, Serie, Folio, Nothing)
        End Sub

        Public Overloads Sub PuedeTibrarCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long, ByVal userState As Object)
            If (Me.PuedeTibrarCFDIOperationCompleted Is Nothing) Then
                Me.PuedeTibrarCFDIOperationCompleted = AddressOf Me.OnPuedeTibrarCFDIOperationCompleted
            End If
            Me.InvokeAsync("PuedeTibrarCFDI", New Object(2) {EmisorRfc, Serie, Folio}, Me.PuedeTibrarCFDIOperationCompleted, userState)
        End Sub

        Private Sub OnPuedeTibrarCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.PuedeTibrarCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PuedeTibrarCFDICompleted(Me, New PuedeTibrarCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The three keys go out in the usual order and the result comes back as a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecuperaCFDI", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RecuperaCFDI(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long) As String
            Dim results() As Object = Me.Invoke("RecuperaCFDI", New Object(2) {EmisorRfc, Serie, Folio})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub RecuperaCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long)
            Me.RecuperaCFDIAsync(EmisorRfc, Serie, Folio, Nothing)
        End Sub

        ''' <summary>
        ''' As in every Async overload, the callback is stored before InvokeAsync so that it exists
        ''' when the base class needs it.
        ''' </summary>
        Public Overloads Sub RecuperaCFDIAsync(ByVal EmisorRfc As String, ByVal Serie As String, ByVal Folio As Long, ByVal userState As Object)
            If (Me.RecuperaCFDIOperationCompleted Is Nothing) Then
                Me.RecuperaCFDIOperationCompleted = AddressOf Me.OnRecuperaCFDIOperationCompleted
            End If
            Me.InvokeAsync("RecuperaCFDI", New Object(2) {EmisorRfc, Serie, Folio}, Me.RecuperaCFDIOperationCompleted, userState)
        End Sub

        Private Sub OnRecuperaCFDIOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecuperaCFDICompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecuperaCFDICompleted(Me, New RecuperaCFDICompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation takes no parameters and returns an array of CLS_LibraryInfo rebuilt from
        ''' the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ObtenCategoriasDeBibliotecas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ObtenCategoriasDeBibliotecas() As CLS_LibraryInfo()
            ' An array with an upper bound of -1 means an empty parameter list, as in HelloWorld.
            Dim results() As Object = Me.Invoke("ObtenCategoriasDeBibliotecas", New Object(-1) {})
            ' The cast gives Nothing when the response has no array, so callers should test for
            ' Nothing before looping over it.
            Return CType(results(0), CLS_LibraryInfo())
        End Function

        Public Overloads Sub ObtenCategoriasDeBibliotecasAsync()
            Me.ObtenCategoriasDeBibliotecasAsync(Nothing)
        End Sub

        Public Overloads Sub ObtenCategoriasDeBibliotecasAsync(ByVal userState As Object)
            If (Me.ObtenCategoriasDeBibliotecasOperationCompleted Is Nothing) Then
                Me.ObtenCategoriasDeBibliotecasOperationCompleted = AddressOf Me.OnObtenCategoriasDeBibliotecasOperationCompleted
            End If
            Me.InvokeAsync("ObtenCategoriasDeBibliotecas", New Object(-1) {}, Me.ObtenCategoriasDeBibliotecasOperationCompleted, userState)
        End Sub

        Private Sub OnObtenCategoriasDeBibliotecasOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenCategoriasDeBibliotecasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenCategoriasDeBibliotecasCompleted(Me, New ObtenCategoriasDeBibliotecasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CategoryId and LicenseId are both sent, in that order, and the result is a
        ''' CLS_LibraryInfo array like the one from the categories call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ObtenLicenciasBibliotecas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ObtenLicenciasBibliotecas(ByVal CategoryId As Integer, ByVal LicenseId As Integer) As CLS_LibraryInfo()
            ' New Object(1) holds two elements. Swapping CategoryId and LicenseId would still
            ' compile, because both are Integers, but the service would receive them in each
            ' other's places.
            Dim results() As Object = Me.Invoke("ObtenLicenciasBibliotecas", New Object(1) {CategoryId, LicenseId})
            Return CType(results(0), CLS_LibraryInfo())
        End Function

        Public Overloads Sub ObtenLicenciasBibliotecasAsync(ByVal CategoryId As Integer, ByVal LicenseId As Integer)
            Me.ObtenLicenciasBibliotecasAsync(CategoryId, LicenseId, Nothing)
        End Sub

        ''' <summary>
        ''' The two integers and the caller's state are passed on unchanged to InvokeAsync.
        ''' </summary>
        Public Overloads Sub ObtenLicenciasBibliotecasAsync(ByVal CategoryId As Integer, ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.ObtenLicenciasBibliotecasOperationCompleted Is Nothing) Then
                Me.ObtenLicenciasBibliotecasOperationCompleted = AddressOf Me.OnObtenLicenciasBibliotecasOperationCompleted
            End If
            Me.InvokeAsync("ObtenLicenciasBibliotecas", New Object(1) {CategoryId, LicenseId}, Me.ObtenLicenciasBibliotecasOperationCompleted, userState)
        End Sub

        Private Sub OnObtenLicenciasBibliotecasOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenLicenciasBibliotecasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenLicenciasBibliotecasCompleted(Me, New ObtenLicenciasBibliotecasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This call takes the same two parameters as ObtenLicenciasBibliotecas but returns
        ''' CLS_ProjectInfo items.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ObtenProyectosBibliotecas", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ObtenProyectosBibliotecas(ByVal CategoryId As Integer, ByVal LicenseId As Integer) As CLS_ProjectInfo()
            ' The arguments are packed in the same category-then-license order as the previous
            ' operation.
            Dim results() As Object = Me.Invoke("ObtenProyectosBibliotecas", New Object(1) {CategoryId, LicenseId})
            Return CType(results(0), CLS_ProjectInfo())
        End Function

        Public Overloads Sub ObtenProyectosBibliotecasAsync(ByVal CategoryId As Integer, ByVal LicenseId As Integer)
            Me.ObtenProyectosBibliotecasAsync(CategoryId, LicenseId, Nothing)
        End Sub

        ''' <summary>
        ''' The completion path is the same as for the other operations: a lazily stored callback,
        ''' then an event raised only if a handler is attached.
        ''' </summary>
        Public Overloads Sub ObtenProyectosBibliotecasAsync(ByVal CategoryId As Integer, ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.ObtenProyectosBibliotecasOperationCompleted Is Nothing) Then
                Me.ObtenProyectosBibliotecasOperationCompleted = AddressOf Me.OnObtenProyectosBibliotecasOperationCompleted
            End If
            Me.InvokeAsync("ObtenProyectosBibliotecas", New Object(1) {CategoryId, LicenseId}, Me.ObtenProyectosBibliotecasOperationCompleted, userState)
        End Sub

        Private Sub OnObtenProyectosBibliotecasOperationCompleted(ByVal arg As Object)
            If (Not (Me.ObtenProyectosBibliotecasCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ObtenProyectosBibliotecasCompleted(Me, New ObtenProyectosBibliotecasCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This hides the base CancelAsync and only forwards to it. Cancelling a pending call found
        ''' by its userState makes its Completed event report Cancelled instead of a result.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' The test asks whether the endpoint is a local one. It returns True only when the host
        ''' equals localHost, ignoring case, and the port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL, or one that is the same String.Empty instance, returns False before
            ' parsing. Any other string that is not an absolute URI makes New Uri throw
            ' UriFormatException to the caller.
            If ((url Is Nothing) _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024) _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace

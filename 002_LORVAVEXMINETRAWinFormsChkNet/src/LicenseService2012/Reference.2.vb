' Carries the outcome of four asynchronous web service calls to their completion handlers. Each
' class passes the error, the cancel flag and the caller's state to AsyncCompletedEventArgs, and
' keeps the raw results array for itself. Its Result property first rethrows any failure or
' cancellation, and only then converts the first array element to that call's return type, String
' or Boolean. Handlers must therefore check Error and Cancelled, or be ready to catch, before they
' read Result.
Option Strict On
Option Explicit On


Namespace LicenseService2012
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class SetFoliosLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the decoded return values of the call. Only index 0 is ever read, so any further
        ''' elements are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly can build these arguments. The base constructor
        ''' call has to come first, as VB requires, and it stores the exception, the cancel flag and
        ''' the user state that RaiseExceptionIfNecessary checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException that wraps Error when the call failed, or an
                ' InvalidOperationException when it was cancelled. This happens on every read, so
                ' the conversion below runs only for a call that completed.
                Me.RaiseExceptionIfNecessary
                ' An empty or Nothing results array throws here. A Nothing element comes back as
                ' Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UnregisterSatelliteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Converting a Nothing element with CType to Boolean gives False, so a missing
                ' value reads as False and does not throw.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UpdateProjectVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    <System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class VerifyLicenseExpirationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace

' Lets a completion handler read the outcome of four asynchronous web service calls. Each class
' keeps the raw results array passed to its constructor and returns the first element through
' Result, cast to String or Boolean. Reading Result first checks the error and cancellation state
' inherited from AsyncCompletedEventArgs. A failed or cancelled call therefore throws instead of
' giving back a value. The four classes differ only in the type Result returns.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MinetraLicenseService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class SetFoliosLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the reply values in the order they were handed over, and only element 0 is read.
        ''' The attribute hides the field from the debugger's variable windows.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly creates these objects. The array reference is
        ''' stored as is, so later changes to that array show through Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Se obtiene una observación general de los resultados de la operación asincrónica.
        '''</summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so the cast below runs only for
                ' a completed call.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off, the Object element is converted at run time. A Nothing
                ' element yields Nothing, and an empty array throws IndexOutOfRangeException.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UnregisterSatelliteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Se obtiene una observación general de los resultados de la operación asincrónica.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False, so a missing value reads the same as a
                ' False reply.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class UpdateProjectVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Se obtiene una observación general de los resultados de la operación asincrónica.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Same conversion as the other Boolean result. A value that cannot become Boolean
                ' throws InvalidCastException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class VerifyLicenseExpirationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Se obtiene una observación general de los resultados de la operación asincrónica.
        '''</summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Gives back the first reply value as text, after the same error and cancellation
                ' check.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace

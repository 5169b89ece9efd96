Option Strict On
Option Explicit On


''' <summary>
''' Wraps the completion of an asynchronous service call whose answer is text, and
''' GetTempCompletedEventHandler receives it. The base class keeps the error, the cancelled flag and
''' the caller's state token, while this class keeps only the raw result array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class StringCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Element 0 holds the service call's return value.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code inside this assembly builds these. The array reference is kept as
    ''' passed, so element 0 must already hold the reply when a handler reads it.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public Function GetStringResult() As String
        ' Throws if the call failed or was cancelled, so results is only read after a successful
        ' call.
        Me.RaiseExceptionIfNecessary
        ' Only element 0 is read. An empty array throws IndexOutOfRangeException here, and a
        ' Nothing element comes back as Nothing.
        Return CType(Me.results(0),String)
    End Function
End Class

''' <summary>
''' Same layout as the string variant, but the reply is a Boolean, and
''' JuntaTrozosXMLCompletedEventHandler delivers it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class BoolCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Element 0 holds the reply, and no other element is read in this class.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' The exception and cancelled flag go to the base class, which decides whether the getter
    ''' below throws.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public Function GetBoolResult() As Boolean
        ' Same guard here; past it, a Nothing element converts to False instead of throwing.
        Me.RaiseExceptionIfNecessary
        Return CType(Me.results(0),Boolean)
    End Function
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub JuntaTrozosXMLCompletedEventHandler(ByVal sender As Object, ByVal e As BoolCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub EscribeXMLCompletedEventHandler(ByVal sender As Object, ByVal e As EscribeXMLCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub EscribeXMLTempCompletedEventHandler(ByVal sender As Object, ByVal e As EscribeXMLTempCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub ExisteRPTCompletedEventHandler(ByVal sender As Object, ByVal e As ExisteRPTCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub BorraXMLTempCompletedEventHandler(ByVal sender As Object, ByVal e As BorraXMLTempCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
Public Delegate Sub GetTempCompletedEventHandler(ByVal sender As Object, ByVal e As StringCompletedEventArgs)

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class EscribeXMLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' As in the classes above, element 0 is the reply, but this class exposes it through the
    ''' Result property instead of a Get method.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            ' Reading Result throws a TargetInvocationException wrapping the stored Error, or an
            ' InvalidOperationException when cancelled. Handlers should therefore check e.Error or
            ' e.Cancelled before touching Result.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class EscribeXMLTempCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same shape as EscribeXMLCompletedEventArgs, and the completion arrives through
    ''' EscribeXMLTempCompletedEventHandler.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' A boxed True becomes True, and a Nothing element becomes False, so a missing reply
            ' reads the same as a negative one.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class ExisteRPTCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Arrives through ExisteRPTCompletedEventHandler, and element 0 is the Boolean reply.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            ' Same guard, so no result is read after an error or cancellation.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public NotInheritable Class BorraXMLTempCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Delivered through BorraXMLTempCompletedEventHandler, and element 0 is the Boolean reply.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' As with the other Boolean results, an empty array throws IndexOutOfRangeException
            ' rather than returning False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

' Defines the XML-serialized types and the asynchronous result wrappers for a SOAP client in the
' LicenseService namespace. The CLS_ classes are plain property bags that XmlSerializer maps to
' elements in the namespace named by their XmlType attribute. They carry no validation and raise
' no change notification. Each CompletedEventArgs class wraps the object array from one
' asynchronous call and exposes its first element as a typed Result. Before returning Result, each
' wrapper rethrows the call's error or reports its cancellation. Reading Result on a failed or
' cancelled call therefore throws rather than returning a default value.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LicenseService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_CFDIInfo
        Inherits Object
        
        ''' <summary>
        ''' Fields start as Nothing for strings and as 0 for numbers. When serialized, a Nothing
        ''' string is left out, while numeric fields are always written.
        ''' </summary>
        Private emisorRfcField As String
        
        Private emisorRazonSocialField As String
        
        Private receptorRfcField As String
        
        Private receptorRazonSocialField As String
        
        Private serieField As String
        
        ''' <summary>
        ''' Folio is an Integer, so an unset folio and a folio of 0 look the same once serialized.
        ''' </summary>
        Private folioField As Integer
        
        Private tipoComprobanteField As String
        
        ''' <summary>
        ''' A Date that is never set stays at Date.MinValue and is serialized as that value; it is
        ''' not omitted.
        ''' </summary>
        Private fechaTimbradoField As Date
        
        Private uUIDField As String
        
        ''' <summary>
        ''' Decimal holds exact base-10 values, so Subtotal, Iva and Total pass through without
        ''' binary rounding. Nothing in this class ties Total to Subtotal plus Iva.
        ''' </summary>
        Private subtotalField As Decimal
        
        Private ivaField As Decimal
        
        Private totalField As Decimal
        
        ''' <summary>
        ''' CFDXML holds a whole XML document as one string. XmlSerializer escapes its markup when
        ''' writing, so the document travels as text inside a single element, not as nested
        ''' elements.
        ''' </summary>
        Private cFDXMLField As String
        
        ''' <summary>
        ''' Both ids here are Long, while Id on CLS_ProjectInfo and CLS_LibraryInfo is Integer.
        ''' Moving a value from here into those classes needs it to fit in the Integer range.
        ''' </summary>
        Private idLicenciaField As Long
        
        Private idProyectoField As Long
        
        Public Property EmisorRfc() As String
            Get
                Return Me.emisorRfcField
            End Get
            Set
                Me.emisorRfcField = value
            End Set
        End Property
        
        Public Property EmisorRazonSocial() As String
            Get
                Return Me.emisorRazonSocialField
            End Get
            Set
                Me.emisorRazonSocialField = value
            End Set
        End Property
        
        Public Property ReceptorRfc() As String
            Get
                Return Me.receptorRfcField
            End Get
            Set
                Me.receptorRfcField = value
            End Set
        End Property
        
        Public Property ReceptorRazonSocial() As String
            Get
                Return Me.receptorRazonSocialField
            End Get
            Set
                Me.receptorRazonSocialField = value
            End Set
        End Property
        
        Public Property Serie() As String
            Get
                Return Me.serieField
            End Get
            Set
                Me.serieField = value
            End Set
        End Property
        
        Public Property Folio() As Integer
            Get
                Return Me.folioField
            End Get
            Set
                Me.folioField = value
            End Set
        End Property
        
        Public Property TipoComprobante() As String
            Get
                Return Me.tipoComprobanteField
            End Get
            Set
                Me.tipoComprobanteField = value
            End Set
        End Property
        
        Public Property FechaTimbrado() As Date
            Get
                Return Me.fechaTimbradoField
            End Get
            Set
                Me.fechaTimbradoField = value
            End Set
        End Property
        
        Public Property UUID() As String
            Get
                Return Me.uUIDField
            End Get
            Set
                Me.uUIDField = value
            End Set
        End Property
        
        Public Property Subtotal() As Decimal
            Get
                Return Me.subtotalField
            End Get
            Set
                Me.subtotalField = value
            End Set
        End Property
        
        Public Property Iva() As Decimal
            Get
                Return Me.ivaField
            End Get
            Set
                Me.ivaField = value
            End Set
        End Property
        
        Public Property Total() As Decimal
            Get
                Return Me.totalField
            End Get
            Set
                Me.totalField = value
            End Set
        End Property
        
        Public Property CFDXML() As String
            Get
                Return Me.cFDXMLField
            End Get
            Set
                Me.cFDXMLField = value
            End Set
        End Property
        
        Public Property IdLicencia() As Long
            Get
                Return Me.idLicenciaField
            End Get
            Set
                Me.idLicenciaField = value
            End Set
        End Property
        
        Public Property IdProyecto() As Long
            Get
                Return Me.idProyectoField
            End Get
            Set
                Me.idProyectoField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_LibraryInfo
        Inherits Object
        
        Private idField As Integer
        
        Private nameField As String
        
        Private descriptionField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectInfo
        Inherits Object
        
        Private idField As Integer
        
        Private nameField As String
        
        Private priceField As Decimal
        
        Private commentField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Price() As Decimal
            Get
                Return Me.priceField
            End Get
            Set
                Me.priceField = value
            End Set
        End Property
        
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreateProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend, so only code in this assembly can build these objects. Whenever
        ''' exception is Nothing and cancelled is False, results must hold at least one element, or
        ''' reading Result fails at index 0.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed. It throws an InvalidOperationException when the call was
                ' cancelled. Either way, Result never hands back a value from a failed or
                ' cancelled call.
                Me.RaiseExceptionIfNecessary
                ' CType unboxes the first element: a boxed Integer 42 comes back as 42, and
                ' Nothing converts to 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DeleteProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType turns Nothing into False here, so a missing value reads the same as an
                ' explicit False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ExisteCFDICompletedEventArgs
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetClientTableForLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' This is a reference cast, so Nothing stays Nothing. Every handler of the same
                ' event receives this same table instance, so rows one handler changes are seen by
                ' the others.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectAllInfoTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' A null table is returned as Nothing rather than an empty table. Check the result
                ' before reading Rows or Columns.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectDatabaseUsesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A 0 here is a value the call actually returned, or a Nothing element converted
                ' to 0. A failed or cancelled call throws on the line above before reaching this
                ' one.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectTableForSerialCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' The same reference cast and Nothing behaviour as the other DataTable wrappers
                ' apply.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetSerialTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary
                ' The last wrapper keeps the same order: the error or cancellation check runs
                ' first, then the cast of results(0), so a faulted call never yields a table.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
End Namespace

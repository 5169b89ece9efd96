' Defines the data exchanged with a product and version service, plus the arguments handed to
' handlers when its asynchronous calls finish. AuthSoapHd travels as a SOAP header carrying a user
' name and password. The CLS_ classes are plain records that the XML serializer fills from, or
' writes to, elements in the namespace named on each class. CLS_InstalacionInfo nests arrays of
' CLS_ArchivoInfo and CLS_ReglaInfo. Each CompletedEventArgs class keeps the raw results array and
' exposes its first element through Result, typed as one of these records, an array of them, or a
' String. Result rethrows an error or a cancellation before it converts anything.
Option Strict On
Option Explicit On


Namespace ProductsService
    
    ''' <summary>
    ''' A SOAP header that inherits SoapHeader, so it can be attached to a call and read back from a
    ''' message. Its two public string properties become child elements of the header element.
    ''' Because IsNullable is false on the root, a Nothing header is omitted rather than written as
    ''' an xsi:nil element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class AuthSoapHd
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Backs UserName. Like passwordField, a Nothing value leaves its element out of the
        ''' serialized header, and the value is sent as plain element text.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' Receives any attributes on the header element that map to no member here, so that they
        ''' survive a deserialize and re-serialize round trip. It stays Nothing when there are none.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAnyAttribute tells the XmlSerializer to put unmatched attributes into this array on
        ''' read and to write them back out on write.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A record of one version entry, as returned in the array from GetHistorialVersiones.
    ''' SerializableAttribute also allows runtime serialization of the private fields, while the
    ''' XmlSerializer works only through the public properties.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_VersionBoletinInfo
        
        Private versionField As String
        
        ''' <summary>
        ''' Date is a value type, so it is always written. When the element is absent on read it
        ''' stays at Date.MinValue, and callers cannot tell a missing date from that value.
        ''' </summary>
        Private fechaField As Date
        
        Private boletinField As String
        
        Private uRLBoletinField As String
        
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property Fecha() As Date
            Get
                Return Me.fechaField
            End Get
            Set
                Me.fechaField = value
            End Set
        End Property
        
        Public Property Boletin() As String
            Get
                Return Me.boletinField
            End Get
            Set
                Me.boletinField = value
            End Set
        End Property
        
        Public Property URLBoletin() As String
            Get
                Return Me.uRLBoletinField
            End Get
            Set
                Me.uRLBoletinField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers the result of GetHistorialVersiones as an array of version entries. As in the other
    ''' argument classes, reading Result first rethrows an error or a cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetHistorialVersionesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CLS_VersionBoletinInfo()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast to an array type throws InvalidCastException if element 0 holds
                ' anything else. A Nothing element returns Nothing, so handlers should check
                ' before looping.
                Return CType(Me.results(0),CLS_VersionBoletinInfo())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers a single CLS_InstalacionInfo. Its nested Archivos and Reglas arrays may each be
    ''' Nothing when the response leaves them out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetInstalacionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CLS_InstalacionInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CLS_InstalacionInfo)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result has the same type and cast as GetProductosCompletedEventArgs. Only the call it
    ''' belongs to differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetLastProductsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CLS_ProductoInfo()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CLS_ProductoInfo())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers a CLS_ProductoInfo array. Nothing or a non-array element in results behaves as
    ''' described for GetHistorialVersionesCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProductosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As CLS_ProductoInfo()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),CLS_ProductoInfo())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Result converts element 0 with CType to String, which returns Nothing for a Nothing element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class HelloWorldCompletedEventArgs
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
    
    ''' <summary>
    ''' One file entry inside CLS_InstalacionInfo.Archivos, holding a name, a version string and a
    ''' Replace flag. Version is a string here, so no ordering or numeric comparison is applied to
    ''' it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ArchivoInfo
        
        Private nombreField As String
        
        Private versionField As String
        
        ''' <summary>
        ''' Boolean value type, always serialized. An absent element leaves it False.
        ''' </summary>
        Private replaceField As Boolean
        
        Public Property Nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property
        
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property Replace() As Boolean
            Get
                Return Me.replaceField
            End Get
            Set
                Me.replaceField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one installation: product, version, date, two link strings, a bulletin text, and
    ''' the files and rules that go with it. It is the type returned by GetInstalacion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_InstalacionInfo
        
        Private productoField As String
        
        Private versionField As String
        
        ''' <summary>
        ''' Like the other Date fields, an absent element reads as Date.MinValue.
        ''' </summary>
        Private fechaField As Date
        
        Private uRLDescargaField As String
        
        Private boletinField As String
        
        Private uRLBoletinField As String
        
        ''' <summary>
        ''' The serializer writes each array as a wrapper element holding one child per item, and it
        ''' omits the wrapper when the array is Nothing. On read, a missing wrapper leaves the array
        ''' Nothing, while an empty wrapper gives a zero-length array, so callers must handle both
        ''' cases.
        ''' </summary>
        Private archivosField() As CLS_ArchivoInfo
        
        Private reglasField() As CLS_ReglaInfo
        
        Public Property Producto() As String
            Get
                Return Me.productoField
            End Get
            Set
                Me.productoField = value
            End Set
        End Property
        
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property Fecha() As Date
            Get
                Return Me.fechaField
            End Get
            Set
                Me.fechaField = value
            End Set
        End Property
        
        Public Property URLDescarga() As String
            Get
                Return Me.uRLDescargaField
            End Get
            Set
                Me.uRLDescargaField = value
            End Set
        End Property
        
        Public Property Boletin() As String
            Get
                Return Me.boletinField
            End Get
            Set
                Me.boletinField = value
            End Set
        End Property
        
        Public Property URLBoletin() As String
            Get
                Return Me.uRLBoletinField
            End Get
            Set
                Me.uRLBoletinField = value
            End Set
        End Property
        
        Public Property Archivos() As CLS_ArchivoInfo()
            Get
                Return Me.archivosField
            End Get
            Set
                Me.archivosField = value
            End Set
        End Property
        
        Public Property Reglas() As CLS_ReglaInfo()
            Get
                Return Me.reglasField
            End Get
            Set
                Me.reglasField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One rule inside CLS_InstalacionInfo.Reglas. Operador, Valor and Parametros are kept as free
    ''' text, and nothing in this class checks or interprets them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ReglaInfo
        
        Private operadorField As String
        
        Private valorField As String
        
        ''' <summary>
        ''' Integer value type, always written. A rule whose element is missing reads as 0.
        ''' </summary>
        Private accionField As Integer
        
        Private parametrosField As String
        
        Public Property Operador() As String
            Get
                Return Me.operadorField
            End Get
            Set
                Me.operadorField = value
            End Set
        End Property
        
        Public Property Valor() As String
            Get
                Return Me.valorField
            End Get
            Set
                Me.valorField = value
            End Set
        End Property
        
        Public Property Accion() As Integer
            Get
                Return Me.accionField
            End Get
            Set
                Me.accionField = value
            End Set
        End Property
        
        Public Property Parametros() As String
            Get
                Return Me.parametrosField
            End Get
            Set
                Me.parametrosField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One product record, returned in arrays by GetProductos and GetLastProducts. Its three
    ''' Boolean fields default to False whenever their elements are absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProductoInfo
        
        Private nombreField As String
        
        Private versionField As String
        
        Private descripcionField As String
        
        Private uRLField As String
        
        Private automaticoField As Boolean
        
        Private aplicarReglasField As Boolean
        
        Private eXEField As String
        
        ''' <summary>
        ''' Kept as text exactly as received. Nothing in this class decodes it into image bytes, and
        ''' a Nothing value leaves its element out of the XML.
        ''' </summary>
        Private imageBase64Field As String
        
        Private bloqueadaField As Boolean
        
        Public Property Nombre() As String
            Get
                Return Me.nombreField
            End Get
            Set
                Me.nombreField = value
            End Set
        End Property
        
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property Descripcion() As String
            Get
                Return Me.descripcionField
            End Get
            Set
                Me.descripcionField = value
            End Set
        End Property
        
        Public Property URL() As String
            Get
                Return Me.uRLField
            End Get
            Set
                Me.uRLField = value
            End Set
        End Property
        
        Public Property Automatico() As Boolean
            Get
                Return Me.automaticoField
            End Get
            Set
                Me.automaticoField = value
            End Set
        End Property
        
        Public Property AplicarReglas() As Boolean
            Get
                Return Me.aplicarReglasField
            End Get
            Set
                Me.aplicarReglasField = value
            End Set
        End Property
        
        Public Property EXE() As String
            Get
                Return Me.eXEField
            End Get
            Set
                Me.eXEField = value
            End Set
        End Property
        
        Public Property ImageBase64() As String
            Get
                Return Me.imageBase64Field
            End Get
            Set
                Me.imageBase64Field = value
            End Set
        End Property
        
        Public Property Bloqueada() As Boolean
            Get
                Return Me.bloqueadaField
            End Get
            Set
                Me.bloqueadaField = value
            End Set
        End Property
    End Class
    
End Namespace

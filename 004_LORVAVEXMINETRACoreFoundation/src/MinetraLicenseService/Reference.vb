Imports System.Xml.Serialization

Namespace MinetraLicenseService
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CLS_ClientInfo
    
    ''' <summary>
    ''' Integer fields default to 0 and are always written, so a 0 in the XML cannot be told apart
    ''' from a value that was never set.
    ''' </summary>
    Private idField As Integer
    
    ''' <summary>
    ''' String fields start as Nothing. XmlSerializer leaves out the element for a Nothing string,
    ''' so a missing element and an unset value look the same to the reader.
    ''' </summary>
    Private codeField As String
    
    Private nameField As String
    
    Private addressField As String
    
    Private emailField As String
    
    Private passwordField As String
    
    Private commentsField As String
    
    ''' <summary>
    ''' Date is not nullable, so CreationDate is always written. It stays DateTime.MinValue unless
    ''' set.
    ''' </summary>
    Private creationDateField As Date
    
    ''' <summary>
    ''' Same rule as idField: ParentId is always written and is 0 unless assigned.
    ''' </summary>
    Private parentIdField As Integer
    
    ''' <summary>
    ''' XmlSerializer writes enum values by member name, so renaming an eClientType member changes
    ''' the XML.
    ''' </summary>
    Private clientTypeField As eClientType
    
    Private phoneNumberField As String
    
    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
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
    
    Public Property Address() As String
        Get
            Return Me.addressField
        End Get
        Set
            Me.addressField = value
        End Set
    End Property
    
    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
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
    
    Public Property Comments() As String
        Get
            Return Me.commentsField
        End Get
        Set
            Me.commentsField = value
        End Set
    End Property
    
    Public Property CreationDate() As Date
        Get
            Return Me.creationDateField
        End Get
        Set
            Me.creationDateField = value
        End Set
    End Property
    
    Public Property ParentId() As Integer
        Get
            Return Me.parentIdField
        End Get
        Set
            Me.parentIdField = value
        End Set
    End Property
    
    ''' <summary>
    ''' When reading, an element text that matches no eClientType member name makes deserialization
    ''' fail rather than fall back to a default.
    ''' </summary>
    Public Property ClientType() As eClientType
        Get
            Return Me.clientTypeField
        End Get
        Set
            Me.clientTypeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' PhoneNumber is declared last, so its element is written after ClientType. Moving a property
    ''' changes the element order in the output.
    ''' </summary>
    Public Property PhoneNumber() As String
        Get
            Return Me.phoneNumberField
        End Get
        Set
            Me.phoneNumberField = value
        End Set
    End Property
End Class

''' <summary>
''' Same serialization rules as CLS_ClientInfo. Element names follow the property names exactly,
''' including the lower-case id.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CLS_FoliosControlInfo
    
    ''' <summary>
    ''' Only this identifier is Integer. The other numeric members are Single, with the precision
    ''' limit described below.
    ''' </summary>
    Private idField As Integer
    
    ''' <summary>
    ''' These identifiers and amounts are Single. Whole numbers are exact only up to 16,777,216, and
    ''' above that neighbouring values round to the same number.
    ''' </summary>
    Private idLicenciaField As Single
    
    Private idProductoField As Single
    
    ''' <summary>
    ''' Cargo and Credito are binary floating point, so decimal amounts are approximate. For
    ''' example, 0.1 is held as about 0.100000001, and sums of many amounts can drift in the last
    ''' digits.
    ''' </summary>
    Private cargoField As Single
    
    Private creditoField As Single
    
    Private referenciaField As String
    
    Private origenField As String
    
    Private usrMovimientoField As String
    
    ''' <summary>
    ''' OrderId follows the same Single limit: assigning 16,777,217 stores 16,777,216, so two
    ''' adjacent order numbers above that point can collide.
    ''' </summary>
    Private orderIdField As Single
    
    Private descLicenciaField As String
    
    Private descProductoField As String
    
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so code that reads .Id or .ID still binds to this
    ''' property. Only renaming the property itself changes the XML element name.
    ''' </summary>
    Public Property id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    Public Property IdLicencia() As Single
        Get
            Return Me.idLicenciaField
        End Get
        Set
            Me.idLicenciaField = value
        End Set
    End Property
    
    Public Property IdProducto() As Single
        Get
            Return Me.idProductoField
        End Get
        Set
            Me.idProductoField = value
        End Set
    End Property
    
    Public Property Cargo() As Single
        Get
            Return Me.cargoField
        End Get
        Set
            Me.cargoField = value
        End Set
    End Property
    
    Public Property Credito() As Single
        Get
            Return Me.creditoField
        End Get
        Set
            Me.creditoField = value
        End Set
    End Property
    
    Public Property Referencia() As String
        Get
            Return Me.referenciaField
        End Get
        Set
            Me.referenciaField = value
        End Set
    End Property
    
    Public Property Origen() As String
        Get
            Return Me.origenField
        End Get
        Set
            Me.origenField = value
        End Set
    End Property
    
    Public Property UsrMovimiento() As String
        Get
            Return Me.usrMovimientoField
        End Get
        Set
            Me.usrMovimientoField = value
        End Set
    End Property
    
    Public Property OrderId() As Single
        Get
            Return Me.orderIdField
        End Get
        Set
            Me.orderIdField = value
        End Set
    End Property
    
    Public Property DescLicencia() As String
        Get
            Return Me.descLicenciaField
        End Get
        Set
            Me.descLicenciaField = value
        End Set
    End Property
    
    Public Property DescProducto() As String
        Get
            Return Me.descProductoField
        End Get
        Set
            Me.descProductoField = value
        End Set
    End Property
End Class

''' <summary>
''' Inherits SoapHeader so a service proxy can send UserName and Password in the SOAP header rather
''' than the body.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=False)>  _
Public Class AuthSoapHd
    Inherits System.Web.Services.Protocols.SoapHeader
    
    ''' <summary>
    ''' UserName and Password are written as child elements of the header element, in this order, in
    ''' the same namespace as the header.
    ''' </summary>
    Private userNameField As String
    
    Private passwordField As String
    
    ''' <summary>
    ''' Stays Nothing until the serializer meets unmatched attributes, and Nothing means no extra
    ''' attributes are written back.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute
    
    ''' <summary>
    ''' Read and written through the same property pattern as the data classes, so a Nothing user
    ''' name leaves its element out of the header.
    ''' </summary>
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
    ''' Collects any attributes on the header element that match no property, so they are kept when
    ''' the header is read and written back.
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
End Namespace

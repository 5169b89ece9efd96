Option Strict Off
Option Explicit On

Namespace ProductsService
    
    ''' <summary>
    ''' SOAP client of the products service, with the one operation CoreFoundation calls. The URL
    ''' comes from My.Settings; AuthSoapHdValue goes with the call as the SOAP header.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the header object sent with every call marked with
        ''' SoapHeaderAttribute("AuthSoapHdValue"). It stays Nothing until the caller assigns one.
        ''' </summary>
        Private authSoapHdValueField As AuthSoapHd
        
        ''' <summary>
        ''' The endpoint comes from application settings, as with the other SOAP clients in this
        ''' project. The header is not set here and must be assigned separately.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.PrivoRia_ProductsService_Service
        End Sub
        
        ''' <summary>
        ''' Assign this before calling RegisterProductVersion. The attribute on that method refers
        ''' to this property by its name as a string, so renaming the property also requires
        ''' changing that string.
        ''' </summary>
        Public Property AuthSoapHdValue() As AuthSoapHd
            Get
                Return Me.authSoapHdValueField
            End Get
            Set
                Me.authSoapHdValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' At call time the protocol reads AuthSoapHdValue by name and serializes it into the
        ''' envelope header, so the user name and password travel with this operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterProductVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RegisterProductVersion(ByVal ProjectId As Integer, ByVal Product As String, ByVal Version As String)
            ' The three arguments are sent in parameter order. The operation returns nothing, and
            ' a failure on the server surfaces as an exception from Invoke.
            Me.Invoke("RegisterProductVersion", New Object() {ProjectId, Product, Version})
        End Sub
    End Class
    
    ''' <summary>
    ''' The products service's SOAP header: the caller's user name and password.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class AuthSoapHd
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' This field backs UserName. XmlSerializer writes the public property, not this private
        ''' field.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' XmlSerializer writes this read/write property as an element inside the header.
        ''' </summary>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Password is serialized alongside UserName in the same header element.
        ''' </summary>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
End Namespace

Option Strict Off
Option Explicit On

Namespace DbMinetraWS
    
    ''' <summary>
    ''' SOAP client of the DbMinetra web service: the DbMinetra connection, the local licence, the
    ''' root user, projects and products. The URL comes from My.Settings; AuthHeaderValue, when set,
    ''' goes with every call as the SOAP header.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Backing store for AuthHeaderValue. Each method's SoapHeaderAttribute names that
        ''' property, so renaming it stops the header from being attached to calls.
        ''' </summary>
        Private authHeaderValueField As AuthHeader
        
        ''' <summary>
        ''' Url starts from My.Settings. A caller can still change Url before any call to reach a
        ''' different endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.PrivoRia_DbMinetraWS_Service
        End Sub
        
        ''' <summary>
        ''' SoapHttpClientProtocol reads this value on each Invoke. Set it before calling, and any
        ''' change applies from the next call on.
        ''' </summary>
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me.authHeaderValueField
            End Get
            Set
                Me.authHeaderValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The SOAPAction and the request and response namespaces in these attributes must match
        ''' the service's description, or the server will not recognise the call. Every method uses
        ''' document/literal with wrapped parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' Takes no arguments, so an empty array is sent. results(0) holds the method's return
            ' value.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDbMinetraConnection", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDbMinetraConnection(ByVal SerialKey As String) As CLS_SQLConnectionInfo
            ' Invoke sends the arguments by position under the given operation name, and the
            ' reply's first element is cast to the return type. A null reply gives Nothing.
            Dim results() As Object = Me.Invoke("GetDbMinetraConnection", New Object() {SerialKey})
            Return CType(results(0),CLS_SQLConnectionInfo)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDbMinetraConnection", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDbMinetraConnection(ByVal SerialKey As String, ByVal LicenseId As Integer, ByVal ConnectionInfo As CLS_SQLConnectionInfo) As Integer
            ' The argument array order (serial key, licence Id, connection data) must match the
            ' parameter order in the service's operation.
            Dim results() As Object = Me.Invoke("SaveDbMinetraConnection", New Object() {SerialKey, LicenseId, ConnectionInfo})
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveLicence", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveLicence(ByVal LicenseInfo As CLS_LicenseInfo) As Integer
            ' Returns the integer the service sends back; what that number means is decided on the
            ' service side.
            Dim results() As Object = Me.Invoke("SaveLicence", New Object() {LicenseInfo})
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRootUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRootUser(ByVal SerialKey As String) As CLS_SuperUserInfo
            ' If the service returns no root user for the serial key, CType of Nothing yields
            ' Nothing, so callers must check before use.
            Dim results() As Object = Me.Invoke("GetRootUser", New Object() {SerialKey})
            Return CType(results(0),CLS_SuperUserInfo)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveRootUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveRootUser(ByVal SerialKey As String, ByVal UserInfo As CLS_SuperUserInfo) As Integer
            ' Sends the serial key and the user entity in that order. SOAP faults and transport
            ' failures surface as exceptions from Invoke, not as return values.
            Dim results() As Object = Me.Invoke("SaveRootUser", New Object() {SerialKey, UserInfo})
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            ' A project that is not found comes back as Nothing.
            Dim results() As Object = Me.Invoke("GetProject", New Object() {ProjectId})
            Return CType(results(0),CLS_ProjectInfo)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjects", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjects(ByVal SerialKey As String) As CLS_ProjectInfo()
            ' The result is an array cast from results(0). A null reply gives Nothing rather than
            ' an empty array, so check before iterating.
            Dim results() As Object = Me.Invoke("GetProjects", New Object() {SerialKey})
            Return CType(results(0),CLS_ProjectInfo())
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveProject(ByVal ProjectInfo As CLS_ProjectInfo) As Integer
            ' Like the other Save operations, this is a synchronous call that blocks until the
            ' service replies.
            Dim results() As Object = Me.Invoke("SaveProject", New Object() {ProjectInfo})
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProduct(ByVal ProductId As Integer) As CLS_ProductoSatelliteInfo
            ' A product that is not found comes back as Nothing.
            Dim results() As Object = Me.Invoke("GetProduct", New Object() {ProductId})
            Return CType(results(0),CLS_ProductoSatelliteInfo)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProducts(ByVal ProjectId As Integer) As CLS_ProductoSatelliteInfo()
            ' Products are fetched by project Id. A null reply gives Nothing rather than an empty
            ' array.
            Dim results() As Object = Me.Invoke("GetProducts", New Object() {ProjectId})
            Return CType(results(0),CLS_ProductoSatelliteInfo())
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveProduct(ByVal ProductInfo As CLS_ProductoSatelliteInfo) As Integer
            ' Sends the whole product entity as the single argument and returns the service's
            ' integer result.
            Dim results() As Object = Me.Invoke("SaveProduct", New Object() {ProductInfo})
            Return CType(results(0),Integer)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProduct", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteProduct(ByVal ProductId As Integer) As Integer
            ' Only the product Id is sent. The integer returned is whatever the service reports
            ' for the delete.
            Dim results() As Object = Me.Invoke("DeleteProduct", New Object() {ProductId})
            Return CType(results(0),Integer)
        End Function
    End Class
    
End Namespace

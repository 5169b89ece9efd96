Option Strict Off
Option Explicit On

Namespace ProductsService
    
    ''' <summary>
    ''' SOAP client of the products service: the products of a licence's project, the latest
    ''' versions, a version's installation, the version history, and the registration of an installed
    ''' version. The URL comes from My.Settings; AuthSoapHdValue goes with every call as the SOAP
    ''' header. The product lists come as List(Of CLS_ProductoInfo), because CLS_ProductsProcess
    ''' reads their Count late-bound.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Wraps the products web service as a SoapHttpClientProtocol client. Each public method
        ''' sends one document/literal wrapped request through Invoke, passing the operation name
        ''' and the arguments in parameter order, and casts the first element of the returned array
        ''' to the method's declared type. The endpoint URL is read from the application settings
        ''' when the client is built. The header object held in authSoapHdValueField is serialized
        ''' on every call, so whatever the property holds at call time is what the service receives.
        ''' </summary>
        Private authSoapHdValueField As AuthSoapHd
        
        Public Sub New()
            ' The base constructor runs first, and the Url assigned next overrides whatever it
            ' set. A caller can still reassign Url afterwards.
            MyBase.New
            Me.Url = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.MySettings.Default.CHK_NETWinForms_v5_1_ProductsService_Service
        End Sub
        
        ''' <summary>
        ''' This is a plain backing-field property. The same header instance is used by reference
        ''' for every later call on this client, so changing its fields affects the next request.
        ''' </summary>
        Public Property AuthSoapHdValue() As AuthSoapHd
            Get
                Return Me.authSoapHdValueField
            End Get
            Set
                Me.authSoapHdValueField = value
            End Set
        End Property
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProductos", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductos(ByVal SerialKey As String, ByVal ProjectId As Integer) As System.Collections.Generic.List(Of CLS_ProductoInfo)
            ' The argument array has to follow the method's parameter order, because Invoke builds
            ' the SOAP body from this method's signature and attributes.
            Dim results() As Object = Me.Invoke("GetProductos", New Object() {SerialKey, ProjectId})
            ' A SOAP fault from the service surfaces as a SoapException thrown by Invoke, before
            ' this cast runs.
            Return CType(results(0),System.Collections.Generic.List(Of CLS_ProductoInfo))
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLastProducts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastProducts(ByVal SerialKey As String, ByVal ProjectId As Integer) As System.Collections.Generic.List(Of CLS_ProductoInfo)
            Dim results() As Object = Me.Invoke("GetLastProducts", New Object() {SerialKey, ProjectId})
            Return CType(results(0),System.Collections.Generic.List(Of CLS_ProductoInfo))
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetInstalacion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetInstalacion(ByVal Satellite As String, ByVal Version As String) As CLS_InstalacionInfo
            ' The satellite name and version are sent as text, unchanged, so their format is
            ' whatever the service expects.
            Dim results() As Object = Me.Invoke("GetInstalacion", New Object() {Satellite, Version})
            Return CType(results(0),CLS_InstalacionInfo)
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetHistorialVersiones", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHistorialVersiones(ByVal Satellite As String, ByVal OldVersion As String, ByVal NewVersion As String) As CLS_VersionBoletinInfo()
            ' Unlike the product queries, this returns an array rather than a List, so callers
            ' read its Length instead of Count.
            Dim results() As Object = Me.Invoke("GetHistorialVersiones", New Object() {Satellite, OldVersion, NewVersion})
            Return CType(results(0),CLS_VersionBoletinInfo())
        End Function
        
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterProductVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub RegisterProductVersion(ByVal ProjectId As Integer, ByVal Product As String, ByVal Version As String)
            ' There is no return value: the call succeeded when Invoke throws no exception.
            Me.Invoke("RegisterProductVersion", New Object() {ProjectId, Product, Version})
        End Sub
    End Class
    
End Namespace

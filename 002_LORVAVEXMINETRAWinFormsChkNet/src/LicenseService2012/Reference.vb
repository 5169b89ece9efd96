' Defines the XML-serializable shapes exchanged with a SOAP service, all in the XML namespace
' declared on each class: a header type carrying a user name and password, and plain record types
' for clients, folio movements, licenses, projects and a project-to-URL entry. Each class keeps
' only private backing fields behind public read/write properties, and XmlSerializer maps each
' such property to a child element of the same name, so renaming a property changes the wire
' format. Records refer to one another only through ids such as ClientId and LicenseId, never by
' object reference. None of the accessors validate, convert or raise events.
Option Strict On
Option Explicit On


Namespace LicenseService2012
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://tempuri.org/", IsNullable:=false)>  _
    Partial Public Class AuthSoapHd
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Serialized as the UserName child of the header element; when left Nothing the element is
        ''' omitted from the message rather than sent empty.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' The header stores and returns this string exactly as assigned, applying no
        ''' transformation beyond XML escaping, so the service receives the text the caller set.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Catch-all for attributes on the header element that map to no member, so attributes the
        ''' service adds are kept when the header is read and written again.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        ''' <summary>
        ''' UserName and Password together form the credential pair; neither accessor checks for
        ''' Nothing or empty text, so a half-filled header is sent as is.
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
        ''' XmlAnyAttribute tells XmlSerializer to fill this array with unmatched attributes on read
        ''' and to write every entry back as an attribute on write, never as a child element.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Partial Public Class CLS_ClientInfo
        Inherits Object
        
        ''' <summary>
        ''' Client record. Id is an Integer and value-type members are always written by
        ''' XmlSerializer, so an unset Id goes out as 0 rather than being left out.
        ''' </summary>
        Private idField As Integer
        
        Private codeField As String
        
        Private nameField As String
        
        Private addressField As String
        
        ''' <summary>
        ''' Email exists on both the client and CLS_LicenseInfo; the two copies are independent.
        ''' </summary>
        Private emailField As String
        
        ''' <summary>
        ''' Client-level password, unrelated in this code to AuthSoapHd.Password; setting one never
        ''' changes the other.
        ''' </summary>
        Private passwordField As String
        
        Private commentsField As String
        
        ''' <summary>
        ''' Defaults to Date.MinValue when never assigned, and that default is still serialized as
        ''' an xs:dateTime value.
        ''' </summary>
        Private creationDateField As Date
        
        ''' <summary>
        ''' Holds another Integer id; the class does not check it against any existing Id, and it
        ''' reads 0 when unset.
        ''' </summary>
        Private parentIdField As Integer
        
        ''' <summary>
        ''' eClientType values are written by member name, so an Integer cast to eClientType that
        ''' matches no named member makes serialization fail.
        ''' </summary>
        Private clientTypeField As eClientType
        
        ''' <summary>
        ''' Free text; no format is enforced on the number.
        ''' </summary>
        Private phoneNumberField As String
        
        ''' <summary>
        ''' Each public property pairs with one private field and is the only route to it, so
        ''' serialization and callers see exactly the stored value.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Code and Id are independent; nothing here derives one from the other or checks either
        ''' for uniqueness.
        ''' </summary>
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
        
        Public Property ClientType() As eClientType
            Get
                Return Me.clientTypeField
            End Get
            Set
                Me.clientTypeField = value
            End Set
        End Property
        
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Partial Public Class CLS_FoliosControlInfo
        Inherits Object
        
        ''' <summary>
        ''' Folio movement record. Its key is exposed as the lower-case property id below, unlike
        ''' the Id of the other records.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' IdLicencia, IdProducto and OrderId are Single, serialized as xs:float. A Single holds
        ''' whole numbers exactly only up to 16,777,216; for example, assigning 16,777,217 stores
        ''' 16,777,216.
        ''' </summary>
        Private idLicenciaField As Single
        
        Private idProductoField As Single
        
        ''' <summary>
        ''' Cargo and Credito are two separate Single amounts; the class neither computes a balance
        ''' from them nor requires one of them to be zero.
        ''' </summary>
        Private cargoField As Single
        
        Private creditoField As Single
        
        ''' <summary>
        ''' Referencia, Origen and UsrMovimiento are free-text fields with no length or format
        ''' check.
        ''' </summary>
        Private referenciaField As String
        
        Private origenField As String
        
        Private usrMovimientoField As String
        
        Private orderIdField As Single
        
        ''' <summary>
        ''' DescLicencia and DescProducto are text carried next to the numeric ids; nothing keeps
        ''' them in step with IdLicencia or IdProducto.
        ''' </summary>
        Private descLicenciaField As String
        
        Private descProductoField As String
        
        ''' <summary>
        ''' The lower-case name becomes a lower-case id element; XML names are case-sensitive, so
        ''' renaming this to Id would stop it matching the service's id element.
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
        
        ''' <summary>
        ''' Shares the Single precision limit described for IdLicencia.
        ''' </summary>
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Partial Public Class CLS_LicenseInfo
        Inherits Object
        
        ''' <summary>
        ''' License record linked to a client only through the Integer ClientId; no client object is
        ''' held.
        ''' </summary>
        Private idField As Integer
        
        Private serialKeyField As String
        
        Private clientIdField As Integer
        
        ''' <summary>
        ''' CreationDate and ExpirationDate are independent Date values; no ordering between them is
        ''' enforced, and either reads Date.MinValue when unset.
        ''' </summary>
        Private creationDateField As Date
        
        Private expirationDateField As Date
        
        ''' <summary>
        ''' MaximumProjects and MaximumUsers are Integer limits with no range check here; zero or
        ''' negative values are stored and sent unchanged.
        ''' </summary>
        Private maximumProjectsField As Integer
        
        Private maximumUsersField As Integer
        
        ''' <summary>
        ''' eStatus is serialized by member name, like the other enum fields, so only named members
        ''' can be written.
        ''' </summary>
        Private statusField As eStatus
        
        ''' <summary>
        ''' VerificationDate is stored as given; nothing here updates it when the record is read or
        ''' sent.
        ''' </summary>
        Private verificationDateField As Date
        
        ''' <summary>
        ''' eType values are written by name as well; the license type and the IsMaster and
        ''' IsLibrary flags are not cross-checked.
        ''' </summary>
        Private licenseTypeField As eType
        
        ''' <summary>
        ''' LicenseKey is a separate string from SerialKey; no relation between the two is kept by
        ''' this class.
        ''' </summary>
        Private licenseKeyField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so a record built without setting this is sent as false
        ''' rather than omitted.
        ''' </summary>
        Private hasNeverBeenUsedField As Boolean
        
        ''' <summary>
        ''' SecurityCode is kept as text without any check on length or characters.
        ''' </summary>
        Private securityCodeField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' SecretQuestion and SecretAnswer are independent strings; an answer can be set without a
        ''' question.
        ''' </summary>
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        ''' <summary>
        ''' IsLibrary and LibraryName are not tied together: LibraryName may hold text while
        ''' IsLibrary is False, and the reverse.
        ''' </summary>
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        Private isMasterField As Boolean
        
        ''' <summary>
        ''' A client type stored on the license itself; nothing keeps it equal to
        ''' CLS_ClientInfo.ClientType of the client whose Id matches ClientId.
        ''' </summary>
        Private clientTypeField As eClientType
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property SerialKey() As String
            Get
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
        
        Public Property ClientId() As Integer
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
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
        
        Public Property ExpirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        Public Property MaximumProjects() As Integer
            Get
                Return Me.maximumProjectsField
            End Get
            Set
                Me.maximumProjectsField = value
            End Set
        End Property
        
        Public Property MaximumUsers() As Integer
            Get
                Return Me.maximumUsersField
            End Get
            Set
                Me.maximumUsersField = value
            End Set
        End Property
        
        Public Property Status() As eStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property VerificationDate() As Date
            Get
                Return Me.verificationDateField
            End Get
            Set
                Me.verificationDateField = value
            End Set
        End Property
        
        Public Property LicenseType() As eType
            Get
                Return Me.licenseTypeField
            End Get
            Set
                Me.licenseTypeField = value
            End Set
        End Property
        
        Public Property LicenseKey() As String
            Get
                Return Me.licenseKeyField
            End Get
            Set
                Me.licenseKeyField = value
            End Set
        End Property
        
        Public Property HasNeverBeenUsed() As Boolean
            Get
                Return Me.hasNeverBeenUsedField
            End Get
            Set
                Me.hasNeverBeenUsedField = value
            End Set
        End Property
        
        Public Property SecurityCode() As String
            Get
                Return Me.securityCodeField
            End Get
            Set
                Me.securityCodeField = value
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
        
        Public Property SecretQuestion() As String
            Get
                Return Me.secretQuestionField
            End Get
            Set
                Me.secretQuestionField = value
            End Set
        End Property
        
        Public Property SecretAnswer() As String
            Get
                Return Me.secretAnswerField
            End Get
            Set
                Me.secretAnswerField = value
            End Set
        End Property
        
        Public Property IsLibrary() As Boolean
            Get
                Return Me.isLibraryField
            End Get
            Set
                Me.isLibraryField = value
            End Set
        End Property
        
        Public Property LibraryName() As String
            Get
                Return Me.libraryNameField
            End Get
            Set
                Me.libraryNameField = value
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
        
        Public Property IsMaster() As Boolean
            Get
                Return Me.isMasterField
            End Get
            Set
                Me.isMasterField = value
            End Set
        End Property
        
        Public Property ClientType() As eClientType
            Get
                Return Me.clientTypeField
            End Get
            Set
                Me.clientTypeField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Partial Public Class CLS_ProjectInfo
        Inherits Object
        
        ''' <summary>
        ''' Project record with three parallel sets of server, database, user and password values,
        ''' one set for each of the Password, Welravia and Ebook prefixes. The four strings of a set
        ''' are separate and are not checked against each other.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Like CLS_LicenseInfo, the project refers to its client and license only by the Integer
        ''' ids ClientId and LicenseId, which this class never resolves.
        ''' </summary>
        Private clientIdField As Integer
        
        ''' <summary>
        ''' PasswordServer, WelraviaServer and EbookServer start the three prefixed sets; filling
        ''' one set leaves the other two at Nothing, and a Nothing string is left out of the XML.
        ''' </summary>
        Private passwordServerField As String
        
        Private welraviaServerField As String
        
        Private ebookServerField As String
        
        Private passwordDatabaseField As String
        
        ''' <summary>
        ''' The spelling WelraviaDatabsase is also the serialized element name, so the field and
        ''' property must keep it for the service to match the element.
        ''' </summary>
        Private welraviaDatabsaseField As String
        
        Private ebookDatabaseField As String
        
        Private passwordUserField As String
        
        Private welraviaUserField As String
        
        Private ebookUserField As String
        
        ''' <summary>
        ''' Each of the three Password-suffixed fields is stored and serialized unchanged, as a
        ''' child element like any other string.
        ''' </summary>
        Private passwordPasswordField As String
        
        Private welraviaPasswordField As String
        
        Private ebookPasswordField As String
        
        ''' <summary>
        ''' ConfigurationName also appears on CLS_ProjectTellMeInfo; no code here links the two
        ''' records through it.
        ''' </summary>
        Private configurationNameField As String
        
        ''' <summary>
        ''' Date.MinValue until set, and written even when unset, as with the other Date fields.
        ''' </summary>
        Private creationDateField As Date
        
        Private licenseIdField As Integer
        
        ''' <summary>
        ''' Comment is free text with no length limit in this class.
        ''' </summary>
        Private commentField As String
        
        Private projectCodeField As String
        
        ''' <summary>
        ''' LibraryCategory is a bare Integer, with no enum restricting its values.
        ''' </summary>
        Private libraryCategoryField As Integer
        
        ''' <summary>
        ''' Decimal serializes as xs:decimal, so a price such as 19.99 round-trips exactly, unlike
        ''' the Single amounts of CLS_FoliosControlInfo, where 19.99 becomes the nearest float.
        ''' </summary>
        Private libraryPriceField As Decimal
        
        Private libraryNameField As String
        
        ''' <summary>
        ''' ProductVersion is text; it is not parsed into a version type or compared here.
        ''' </summary>
        Private productVersionField As String
        
        ''' <summary>
        ''' A String, distinct from the Integer LicenseId; the class performs no conversion or
        ''' consistency check between them.
        ''' </summary>
        Private licenseObjectIdField As String
        
        ''' <summary>
        ''' SerialKey also exists on CLS_LicenseInfo; the project keeps its own copy, which nothing
        ''' here refreshes from the license.
        ''' </summary>
        Private serialKeyField As String
        
        ''' <summary>
        ''' Only Id identifies the project; ProjectCode and ConfigurationName are not checked for
        ''' uniqueness here.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ClientId() As Integer
            Get
                Return Me.clientIdField
            End Get
            Set
                Me.clientIdField = value
            End Set
        End Property
        
        Public Property PasswordServer() As String
            Get
                Return Me.passwordServerField
            End Get
            Set
                Me.passwordServerField = value
            End Set
        End Property
        
        Public Property WelraviaServer() As String
            Get
                Return Me.welraviaServerField
            End Get
            Set
                Me.welraviaServerField = value
            End Set
        End Property
        
        Public Property EbookServer() As String
            Get
                Return Me.ebookServerField
            End Get
            Set
                Me.ebookServerField = value
            End Set
        End Property
        
        Public Property PasswordDatabase() As String
            Get
                Return Me.passwordDatabaseField
            End Get
            Set
                Me.passwordDatabaseField = value
            End Set
        End Property
        
        Public Property WelraviaDatabsase() As String
            Get
                Return Me.welraviaDatabsaseField
            End Get
            Set
                Me.welraviaDatabsaseField = value
            End Set
        End Property
        
        Public Property EbookDatabase() As String
            Get
                Return Me.ebookDatabaseField
            End Get
            Set
                Me.ebookDatabaseField = value
            End Set
        End Property
        
        Public Property PasswordUser() As String
            Get
                Return Me.passwordUserField
            End Get
            Set
                Me.passwordUserField = value
            End Set
        End Property
        
        Public Property WelraviaUser() As String
            Get
                Return Me.welraviaUserField
            End Get
            Set
                Me.welraviaUserField = value
            End Set
        End Property
        
        Public Property EbookUser() As String
            Get
                Return Me.ebookUserField
            End Get
            Set
                Me.ebookUserField = value
            End Set
        End Property
        
        Public Property PasswordPassword() As String
            Get
                Return Me.passwordPasswordField
            End Get
            Set
                Me.passwordPasswordField = value
            End Set
        End Property
        
        Public Property WelraviaPassword() As String
            Get
                Return Me.welraviaPasswordField
            End Get
            Set
                Me.welraviaPasswordField = value
            End Set
        End Property
        
        Public Property EbookPassword() As String
            Get
                Return Me.ebookPasswordField
            End Get
            Set
                Me.ebookPasswordField = value
            End Set
        End Property
        
        Public Property ConfigurationName() As String
            Get
                Return Me.configurationNameField
            End Get
            Set
                Me.configurationNameField = value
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
        
        Public Property LicenseId() As Integer
            Get
                Return Me.licenseIdField
            End Get
            Set
                Me.licenseIdField = value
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
        
        Public Property ProjectCode() As String
            Get
                Return Me.projectCodeField
            End Get
            Set
                Me.projectCodeField = value
            End Set
        End Property
        
        Public Property LibraryCategory() As Integer
            Get
                Return Me.libraryCategoryField
            End Get
            Set
                Me.libraryCategoryField = value
            End Set
        End Property
        
        Public Property LibraryPrice() As Decimal
            Get
                Return Me.libraryPriceField
            End Get
            Set
                Me.libraryPriceField = value
            End Set
        End Property
        
        Public Property LibraryName() As String
            Get
                Return Me.libraryNameField
            End Get
            Set
                Me.libraryNameField = value
            End Set
        End Property
        
        Public Property ProductVersion() As String
            Get
                Return Me.productVersionField
            End Get
            Set
                Me.productVersionField = value
            End Set
        End Property
        
        Public Property LicenseObjectId() As String
            Get
                Return Me.licenseObjectIdField
            End Get
            Set
                Me.licenseObjectIdField = value
            End Set
        End Property
        
        Public Property SerialKey() As String
            Get
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Partial Public Class CLS_ProjectTellMeInfo
        Inherits Object
        
        ''' <summary>
        ''' Small record pairing an Integer Id and a configuration name with a URL string.
        ''' </summary>
        Private idField As Integer
        
        Private configurationNameField As String
        
        ''' <summary>
        ''' Held as a plain string; it is not parsed or validated as a URI, so malformed text is
        ''' accepted and sent.
        ''' </summary>
        Private urlField As String
        
        ''' <summary>
        ''' This Id has no declared link to CLS_ProjectInfo.Id.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ConfigurationName() As String
            Get
                Return Me.configurationNameField
            End Get
            Set
                Me.configurationNameField = value
            End Set
        End Property
        
        Public Property Url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
    End Class
    
End Namespace

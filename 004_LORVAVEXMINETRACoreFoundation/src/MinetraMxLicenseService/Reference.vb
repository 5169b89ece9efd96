' Defines the shapes of data exchanged with a SOAP license service: an authentication header and
' four record classes named for client, folio control, license and project info. Each class is a
' set of private fields behind plain read/write properties. XmlSerializer turns these into XML
' elements named after the properties, in the namespace given by XmlTypeAttribute. No property
' validates, trims or converts its value, so whatever a caller assigns travels unchanged, and
' whatever a reply holds lands unchanged. Records refer to each other only through numeric fields
' such as ClientId and LicenseId, and nothing here checks that those numbers match.
Option Strict Off
Option Explicit On


Namespace MinetraMxLicenseService
    
    ''' <summary>
    ''' Inheriting SoapHeader lets the web services stack write this object into the SOAP Header
    ''' element instead of the body. IsNullable False on XmlRoot means a Nothing instance is left
    ''' out rather than written as an xsi:nil element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
    Public Class AuthSoapHd
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' Written as element text exactly as assigned. A Nothing value leaves the UserName element
        ''' out of the header.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' Same handling as UserName. The string is carried with no encoding or hashing applied
        ''' here.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Stays Nothing unless a caller sets it or the serializer finds attributes on the header
        ''' element that match no property.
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
        ''' XmlAnyAttribute makes the serializer put every unmatched attribute of the incoming
        ''' header here and write them back out when the object is serialized. Unknown attributes
        ''' therefore survive a read-then-send round trip.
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
    ''' Client record. XmlSerializer needs the implicit parameterless constructor, so a constructor
    ''' with parameters added here must come with an explicit empty one, or reading and writing the
    ''' type fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class CLS_ClientInfo
        
        ''' <summary>
        ''' Integer and Date fields have no empty state. An unset Id is written as 0 and an unset
        ''' CreationDate as Date.MinValue, while String fields left as Nothing are omitted from the
        ''' XML.
        ''' </summary>
        Private idField As Integer
        
        Private codeField As String
        
        Private nameField As String
        
        Private addressField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' Holds the client's password as a plain string. It is serialized as element text like
        ''' every other String field of the class.
        ''' </summary>
        Private passwordField As String
        
        Private commentsField As String
        
        Private creationDateField As Date
        
        ''' <summary>
        ''' Integer like Id, so leaving it unset sends 0 rather than omitting the element.
        ''' </summary>
        Private parentIdField As Integer
        
        ''' <summary>
        ''' Serialized as whatever text the declaration of eClientType gives its values.
        ''' CLS_LicenseInfo carries a field of the same type, so a change to that type affects both
        ''' records.
        ''' </summary>
        Private clientTypeField As eClientType
        
        Private phoneNumberField As String
        
        ''' <summary>
        ''' The property name is the XML element name. Renaming any property here renames its
        ''' element and stops it matching the service's element.
        ''' </summary>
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
    
    ''' <summary>
    ''' Folio control record in which only id is Integer. The other numeric fields are Single, so
    ''' each is written as a floating-point number and read back with Single precision.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class CLS_FoliosControlInfo
        
        Private idField As Integer
        
        ''' <summary>
        ''' Single holds whole numbers exactly only up to 16,777,216. For example, 16,777,217
        ''' assigned here reads back as 16,777,216, and the same limit applies to IdProducto and
        ''' OrderId.
        ''' </summary>
        Private idLicenciaField As Single
        
        Private idProductoField As Single
        
        ''' <summary>
        ''' Amounts kept as Single store about seven significant digits. A value such as 0.1 is held
        ''' as the nearest binary fraction and can show extra digits after conversion, and nothing
        ''' here relates Cargo to Credito.
        ''' </summary>
        Private cargoField As Single
        
        Private creditoField As Single
        
        Private referenciaField As String
        
        Private origenField As String
        
        ''' <summary>
        ''' Free text, with no link to AuthSoapHd.UserName made in this code.
        ''' </summary>
        Private usrMovimientoField As String
        
        ''' <summary>
        ''' Subject to the same Single range as IdLicencia, so large order numbers can lose their
        ''' last digits.
        ''' </summary>
        Private orderIdField As Single
        
        Private descLicenciaField As String
        
        Private descProductoField As String
        
        ''' <summary>
        ''' The lower-case name makes the element id rather than Id, unlike the other records. XML
        ''' names are case sensitive, so changing the case breaks the match with the service.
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
        
        ''' <summary>
        ''' Descriptive text kept beside the numeric IdLicencia. No code here keeps the two in step.
        ''' </summary>
        Public Property DescLicencia() As String
            Get
                Return Me.descLicenciaField
            End Get
            Set
                Me.descLicenciaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pairs with IdProducto in the same loose way as DescLicencia with IdLicencia.
        ''' </summary>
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
    ''' License record holding dates, counts, flags and text. It performs no checks among them, so
    ''' for instance ExpirationDate is not compared with CreationDate or VerificationDate here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class CLS_LicenseInfo
        
        Private idField As Integer
        
        Private serialKeyField As String
        
        Private clientIdField As Integer
        
        ''' <summary>
        ''' An unset Date stays Date.MinValue and is still serialized, the same as ExpirationDate
        ''' and VerificationDate.
        ''' </summary>
        Private creationDateField As Date
        
        Private expirationDateField As Date
        
        ''' <summary>
        ''' Plain Integer limit with no lower bound enforced here. A negative or zero value passes
        ''' through unchanged, and an unset one is sent as 0.
        ''' </summary>
        Private maximumProjectsField As Integer
        
        Private maximumUsersField As Integer
        
        ''' <summary>
        ''' Typed as eStatus. Its XML text and allowed values come from that type's declaration, not
        ''' from this class.
        ''' </summary>
        Private statusField As eStatus
        
        Private verificationDateField As Date
        
        Private licenseTypeField As eType
        
        Private licenseKeyField As String
        
        ''' <summary>
        ''' Boolean fields default to False and are written even when never set, so a record built
        ''' without touching this flag sends False.
        ''' </summary>
        Private hasNeverBeenUsedField As Boolean
        
        ''' <summary>
        ''' This and the secret question and answer are strings sent as assigned. A Nothing value
        ''' omits the element, while an empty string writes an empty one.
        ''' </summary>
        Private securityCodeField As String
        
        Private emailField As String
        
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        ''' <summary>
        ''' No rule here ties IsLibrary to LibraryName. Either can be set without the other, and a
        ''' Nothing name is simply left out.
        ''' </summary>
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        ''' <summary>
        ''' Like the other Boolean flags, it is serialized as False unless set.
        ''' </summary>
        Private isMasterField As Boolean
        
        ''' <summary>
        ''' Same type as CLS_ClientInfo.ClientType, but a separate value. Setting one does not
        ''' change the other.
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
    
    ''' <summary>
    ''' Project configuration record. Server, database, user and password come in three parallel
    ''' groups named Password, Welravia and Ebook, and each of the twelve strings is set on its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class CLS_ProjectInfo
        
        ''' <summary>
        ''' Id, ClientId and LicenseId are Integer and default to 0, so a project object built
        ''' without them still carries zeros in the XML.
        ''' </summary>
        Private idField As Integer
        
        Private clientIdField As Integer
        
        ''' <summary>
        ''' Each of the three groups follows the same pattern: server here, then database, user and
        ''' password further down. The fields are independent, so a partially filled group is
        ''' serialized as is.
        ''' </summary>
        Private passwordServerField As String
        
        Private welraviaServerField As String
        
        Private ebookServerField As String
        
        Private passwordDatabaseField As String
        
        ''' <summary>
        ''' The spelling WelraviaDatabsase is the element name on the wire. Changing it stops the
        ''' value from round-tripping with the service.
        ''' </summary>
        Private welraviaDatabsaseField As String
        
        Private ebookDatabaseField As String
        
        Private passwordUserField As String
        
        Private welraviaUserField As String
        
        Private ebookUserField As String
        
        Private passwordPasswordField As String
        
        Private welraviaPasswordField As String
        
        Private ebookPasswordField As String
        
        Private configurationNameField As String
        
        Private creationDateField As Date
        
        Private licenseIdField As Integer
        
        Private commentField As String
        
        Private projectCodeField As String
        
        ''' <summary>
        ''' An Integer category, sent as 0 when unset, like the other Integer fields of this record.
        ''' </summary>
        Private libraryCategoryField As Integer
        
        ''' <summary>
        ''' Decimal keeps base-10 amounts exact. A price like 19.99 round-trips unchanged, unlike
        ''' the Single amounts in CLS_FoliosControlInfo.
        ''' </summary>
        Private libraryPriceField As Decimal
        
        Private libraryNameField As String
        
        Private productVersionField As String
        
        ''' <summary>
        ''' A string, kept separate from the Integer LicenseId. Neither is derived from the other in
        ''' this code.
        ''' </summary>
        Private licenseObjectIdField As String
        
        ''' <summary>
        ''' Shares its name with CLS_LicenseInfo.SerialKey, but it is a separate value that only the
        ''' code filling both objects keeps equal.
        ''' </summary>
        Private serialKeyField As String
        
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
        
        ''' <summary>
        ''' The property name, not the private field name, is what becomes the element name, so this
        ''' spelling is the one that must match the service.
        ''' </summary>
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
        
        ''' <summary>
        ''' Returns the stored Decimal unrounded. Any scale the caller supplied is kept when the
        ''' value is written.
        ''' </summary>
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
        
        ''' <summary>
        ''' Last element of the record. Like the other String properties, a Nothing value is omitted
        ''' when the object is serialized.
        ''' </summary>
        Public Property SerialKey() As String
            Get
                Return Me.serialKeyField
            End Get
            Set
                Me.serialKeyField = value
            End Set
        End Property
    End Class
    
End Namespace

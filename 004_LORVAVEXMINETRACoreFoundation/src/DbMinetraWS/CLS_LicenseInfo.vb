Imports System
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace DbMinetraWS

''' <summary>
''' Record exchanged with the licensing web service. XML serialization maps each public property to
''' an element of the same name, so renaming a property changes the message format.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml","4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CLS_LicenseInfo
    
    ''' <summary>
    ''' With SerializableAttribute, binary and SOAP formatters store these private fields by their
    ''' own names, so renaming a field breaks those formats even though XML element names follow the
    ''' properties.
    ''' </summary>
    Private idField As Integer
    
    ''' <summary>
    ''' String fields start as Nothing. XmlSerializer leaves a Nothing string out of the output, and
    ''' an empty element read back gives an empty string rather than Nothing.
    ''' </summary>
    Private serialKeyField As String
    
    Private clientIdField As Integer
    
    ''' <summary>
    ''' Dates are value types. An element missing from the response leaves them at Date.MinValue,
    ''' never Nothing.
    ''' </summary>
    Private creationDateField As Date
    
    ''' <summary>
    ''' Date values are written as xs:dateTime, and their Kind decides whether an offset, a Z suffix
    ''' or nothing is appended. A Local value and a Utc value for the same instant therefore produce
    ''' different text.
    ''' </summary>
    Private expirationDateField As Date
    
    ''' <summary>
    ''' Integer and Boolean fields default to 0 and False when their element is missing, so an
    ''' absent limit reads as 0.
    ''' </summary>
    Private maximumProjectsField As Integer
    
    ''' <summary>
    ''' An element that is present but empty, or that holds non-numeric text, does not read as 0.
    ''' XmlSerializer aborts the whole deserialization with an InvalidOperationException.
    ''' </summary>
    Private maximumUsersField As Integer
    
    ''' <summary>
    ''' eStatus and eType values are serialized by member name, so both sides must use matching
    ''' names.
    ''' </summary>
    Private statusField As eStatus
    
    Private verificationDateField As Date
    
    ''' <summary>
    ''' A name in the incoming XML that matches no member of the enum also makes deserialization
    ''' throw rather than fall back to a default.
    ''' </summary>
    Private licenseTypeField As eType
    
    Private licenseKeyField As String
    
    ''' <summary>
    ''' On reading, Boolean elements accept true, false, 1 and 0, following xs:boolean. They are
    ''' always written as true or false.
    ''' </summary>
    Private initialField As Boolean
    
    Private securityCodeField As String
    
    Private emailField As String
    
    Private secretQuestionField As String
    
    Private secretAnswerField As String
    
    Private isLibraryField As Boolean
    
    Private libraryNameField As String
    
    Private commentField As String
    
    Private isMasterField As Boolean
    
    Private consecutivoField As Integer
    
    ''' <summary>
    ''' Properties only hold values. No range or consistency check is applied here, so
    ''' ExpirationDate may fall before CreationDate.
    ''' </summary>
    Public Property Id() As Integer
        Get
            ' Getters return the stored field unchanged. DebuggerStepThrough makes the debugger
            ' step over these accessors instead of into them.
            Return Me.idField
        End Get
        Set
            ' The setter stores whatever it receives, and the serializer calls it for each element
            ' it reads.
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
    
    ''' <summary>
    ''' Any Integer can be cast to eStatus and stored here. A value that is not a defined member
    ''' makes serialization throw, because XmlSerializer has no name to write for it.
    ''' </summary>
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
    
    ''' <summary>
    ''' The rule about undefined values applies equally to eType, so out-of-range casts only surface
    ''' when the object is sent.
    ''' </summary>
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
    
    Public Property Initial() As Boolean
        Get
            Return Me.initialField
        End Get
        Set
            Me.initialField = value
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
    
    ''' <summary>
    ''' IsLibrary and LibraryName are independent. LibraryName can hold text while IsLibrary is
    ''' False, and IsLibrary can be True with LibraryName left Nothing.
    ''' </summary>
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
    
    ''' <summary>
    ''' IsMaster is a plain flag with no link to the other properties here, so combinations such as
    ''' IsMaster with Initial are not restricted.
    ''' </summary>
    Public Property IsMaster() As Boolean
        Get
            Return Me.isMasterField
        End Get
        Set
            Me.isMasterField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Like Id and ClientId, this Integer reads the same whether it was sent as 0 or never sent, so
    ''' code cannot tell the two cases apart from this value alone.
    ''' </summary>
    Public Property Consecutivo() As Integer
        Get
            Return Me.consecutivoField
        End Get
        Set
            Me.consecutivoField = value
        End Set
    End Property
End Class
End Namespace

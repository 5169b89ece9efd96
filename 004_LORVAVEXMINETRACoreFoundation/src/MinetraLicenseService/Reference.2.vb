' Defines the data records exchanged with a license web service and the event-argument types that
' carry back the results of its asynchronous calls. Six record classes hold license, project,
' project-link, satellite program, satellite serial key and server-login data. Each of them is a
' set of properties backed by private fields with no validation, so XmlSerializer can read and
' write them by property name under the namespace in each XmlType attribute. Five completion
' classes derive from AsyncCompletedEventArgs. Each keeps the results array it is given and
' exposes Result, which first rethrows any recorded error or cancellation and only then converts
' element 0 to the expected type. Callers must check Error or Cancelled, or catch the exception,
' before reading Result.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MinetraLicenseService
    
    ''' <summary>
    ''' Holds one license record as it travels between the client and the service. XmlSerializer
    ''' maps each public read/write property to an element of the same name, so renaming a property
    ''' changes the XML it expects and stops values from arriving. The implicit parameterless
    ''' constructor is what the serializer uses to create instances. Serializable lets binary
    ''' formatters copy the private fields directly, bypassing the property setters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_LicenseInfo
        Inherits Object
        
        ''' <summary>
        ''' Integer fields start at 0, so a record whose Id element never arrived reads as Id 0
        ''' rather than failing.
        ''' </summary>
        Private idField As Integer
        
        Private serialKeyField As String
        
        ''' <summary>
        ''' A numeric link to a client, and the only one in this class; CLS_ProjectInfo carries a
        ''' field of the same name, but nothing here checks that the two agree.
        ''' </summary>
        Private clientIdField As Integer
        
        ''' <summary>
        ''' Date is a value type, so none of the three date fields can be Nothing; an unset one
        ''' holds Date.MinValue, which callers cannot tell apart from a value that was really sent.
        ''' </summary>
        Private creationDateField As Date
        
        ''' <summary>
        ''' Nothing here requires ExpirationDate to fall after CreationDate; any pair of dates is
        ''' stored as given.
        ''' </summary>
        Private expirationDateField As Date
        
        ''' <summary>
        ''' Both limits are plain Integers with no range check, so zero or negative values are
        ''' stored exactly as received.
        ''' </summary>
        Private maximumProjectsField As Integer
        
        Private maximumUsersField As Integer
        
        Private statusField As eStatus
        
        ''' <summary>
        ''' Kept apart from CreationDate and ExpirationDate and, like them, never compared with any
        ''' other date inside this class.
        ''' </summary>
        Private verificationDateField As Date
        
        Private licenseTypeField As eType
        
        ''' <summary>
        ''' SerialKey, LicenseKey and SecurityCode are three independent strings; none is derived
        ''' from or checked against another here.
        ''' </summary>
        Private licenseKeyField As String
        
        ''' <summary>
        ''' Boolean fields default to False, so a freshly built record reports HasNeverBeenUsed as
        ''' False until it is set explicitly.
        ''' </summary>
        Private hasNeverBeenUsedField As Boolean
        
        Private securityCodeField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' The question and its answer are stored separately, and nothing prevents one being set
        ''' while the other stays Nothing.
        ''' </summary>
        Private secretQuestionField As String
        
        Private secretAnswerField As String
        
        ''' <summary>
        ''' IsLibrary and LibraryName are independent; a record can carry a LibraryName while
        ''' IsLibrary is False, or the reverse.
        ''' </summary>
        Private isLibraryField As Boolean
        
        Private libraryNameField As String
        
        Private commentField As String
        
        ''' <summary>
        ''' IsMaster is a lone flag; no other member of this class reads it or changes because of
        ''' it.
        ''' </summary>
        Private isMasterField As Boolean
        
        Private clientTypeField As eClientType
        
        ''' <summary>
        ''' Every property in the record classes follows this shape: Get returns the backing field
        ''' and Set stores the value unchanged, with no trimming, null check or change notification.
        ''' An unset String property therefore returns Nothing, not an empty string.
        ''' </summary>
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
        
        ''' <summary>
        ''' LicenseType and Status, together with ClientType below, are typed by eType, eStatus and
        ''' eClientType respectively, so only values of those types can be assigned.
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
    ''' A project record carries three parallel sets of connection details, grouped by the prefixes
    ''' Password, Welravia and Ebook. Each set has a server, a database, a user and a password, and
    ''' each value is set independently, with no check that a set is complete.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectInfo
        Inherits Object
        
        ''' <summary>
        ''' Id identifies the project record itself, while ClientId and LicenseId below link it to
        ''' other records by number only.
        ''' </summary>
        Private idField As Integer
        
        Private clientIdField As Integer
        
        ''' <summary>
        ''' The three server fields, like the database, user and password groups after them, are
        ''' filled independently, so code that builds connection details from them must handle any
        ''' member being Nothing.
        ''' </summary>
        Private passwordServerField As String
        
        Private welraviaServerField As String
        
        Private ebookServerField As String
        
        Private passwordDatabaseField As String
        
        Private welraviaDatabsaseField As String
        
        Private ebookDatabaseField As String
        
        Private passwordUserField As String
        
        Private welraviaUserField As String
        
        Private ebookUserField As String
        
        Private passwordPasswordField As String
        
        Private welraviaPasswordField As String
        
        Private ebookPasswordField As String
        
        ''' <summary>
        ''' ConfigurationName also appears in CLS_ProjectTellMeInfo; the two are matched, if at all,
        ''' only by code outside these classes.
        ''' </summary>
        Private configurationNameField As String
        
        Private creationDateField As Date
        
        ''' <summary>
        ''' A project refers to a license in three separate ways: the numeric LicenseId, the string
        ''' LicenseObjectId and the SerialKey string. No member keeps them consistent, so updating
        ''' one leaves the others as they were.
        ''' </summary>
        Private licenseIdField As Integer
        
        Private commentField As String
        
        ''' <summary>
        ''' ProjectCode is a free-form string, distinct from the numeric Id, and nothing here
        ''' enforces a format or uniqueness for it.
        ''' </summary>
        Private projectCodeField As String
        
        ''' <summary>
        ''' LibraryCategory is a bare Integer with no named values, so any number is accepted.
        ''' </summary>
        Private libraryCategoryField As Integer
        
        ''' <summary>
        ''' Decimal holds base-ten amounts exactly, so a price such as 19.99 round-trips without the
        ''' binary rounding a Double would introduce.
        ''' </summary>
        Private libraryPriceField As Decimal
        
        Private libraryNameField As String
        
        ''' <summary>
        ''' ProductVersion is kept as text; any comparison of versions made on it would be a string
        ''' comparison, where "10" sorts before "9".
        ''' </summary>
        Private productVersionField As String
        
        Private licenseObjectIdField As String
        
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
    
    ''' <summary>
    ''' Pairs a configuration name with a URL under a numeric Id. Url is an ordinary string, so
    ''' nothing here checks that it is well formed or absolute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ProjectTellMeInfo
        Inherits Object
        
        Private idField As Integer
        
        Private configurationNameField As String
        
        Private urlField As String
        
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
    
    ''' <summary>
    ''' Describes a satellite program, keyed by the string ProgramCode rather than a numeric Id.
    ''' CLS_SatelliteSerialKeyInfo carries the same ProgramCode, which is the only link between the
    ''' two classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_SatelliteInfo
        Inherits Object
        
        Private programCodeField As String
        
        Private descriptionField As String
        
        Private creationDateField As Date
        
        ''' <summary>
        ''' IsActive defaults to False, so a record that arrives without this element reads as
        ''' inactive.
        ''' </summary>
        Private isActiveField As Boolean
        
        Private urlTrainingVideoField As String
        
        ''' <summary>
        ''' TrainingProject is numeric while TrainingProjectVersion is text, and nothing requires
        ''' one to be set when the other is.
        ''' </summary>
        Private trainingProjectField As Integer
        
        Private trainingProjectVersionField As String
        
        Public Property ProgramCode() As String
            Get
                Return Me.programCodeField
            End Get
            Set
                Me.programCodeField = value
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
        
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        Public Property IsActive() As Boolean
            Get
                Return Me.isActiveField
            End Get
            Set
                Me.isActiveField = value
            End Set
        End Property
        
        Public Property UrlTrainingVideo() As String
            Get
                Return Me.urlTrainingVideoField
            End Get
            Set
                Me.urlTrainingVideoField = value
            End Set
        End Property
        
        Public Property TrainingProject() As Integer
            Get
                Return Me.trainingProjectField
            End Get
            Set
                Me.trainingProjectField = value
            End Set
        End Property
        
        Public Property TrainingProjectVersion() As String
            Get
                Return Me.trainingProjectVersionField
            End Get
            Set
                Me.trainingProjectVersionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one serial key issued for a satellite program, with its sale and delivery details. Its
    ''' ProgramCode matches CLS_SatelliteInfo by value only, and a key's ExpirationDate is stored
    ''' with no check against its CreationDate.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_SatelliteSerialKeyInfo
        Inherits Object
        
        Private programCodeField As String
        
        Private serialKeyField As String
        
        Private creationDateField As Date
        
        Private isActiveField As Boolean
        
        Private expirationDateField As Date
        
        Private saleCodeField As String
        
        ''' <summary>
        ''' SaleQuantity is a Double, so fractional quantities are accepted; binary floating point
        ''' means a value such as 0.1 is held only approximately.
        ''' </summary>
        Private saleQuantityField As Double
        
        ''' <summary>
        ''' IsDelivered and IsActive are independent flags; a key can be delivered but inactive or
        ''' active but undelivered.
        ''' </summary>
        Private isDeliveredField As Boolean
        
        Public Property ProgramCode() As String
            Get
                Return Me.programCodeField
            End Get
            Set
                Me.programCodeField = value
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
        
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        Public Property IsActive() As Boolean
            Get
                Return Me.isActiveField
            End Get
            Set
                Me.isActiveField = value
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
        
        Public Property SaleCode() As String
            Get
                Return Me.saleCodeField
            End Get
            Set
                Me.saleCodeField = value
            End Set
        End Property
        
        Public Property SaleQuantity() As Double
            Get
                Return Me.saleQuantityField
            End Get
            Set
                Me.saleQuantityField = value
            End Set
        End Property
        
        Public Property IsDelivered() As Boolean
            Get
                Return Me.isDeliveredField
            End Get
            Set
                Me.isDeliveredField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Groups a server name with a login name and password. It has the same shape as one prefixed
    ''' group in CLS_ProjectInfo, but the two are separate types and nothing converts between them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CLS_ServerInfo
        Inherits Object
        
        Private serverField As String
        
        Private userNameField As String
        
        Private passwordField As String
        
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
            End Set
        End Property
        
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
    End Class
    
    ''' <summary>
    ''' Carries the outcome of the asynchronous CanCreateNewProject call to its completion handler.
    ''' Error, Cancelled and UserState come from the base class, and Result exposes the returned
    ''' value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CanCreateNewProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw values returned by the call. Hiding it from debugger windows steers
        ''' inspection toward Result, which applies the error check first.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in this assembly. The array reference is kept as
        ''' passed, so later changes to that array show through Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' an error was recorded, and an InvalidOperationException when the call was
                ' cancelled. The results array is therefore read only after a successful
                ' completion.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off this goes through a runtime conversion: a boxed True
                ' gives True, and Nothing gives False. An empty or missing results array would
                ' throw here instead.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers the license record produced by the asynchronous CreateDemoLicense call, following
    ''' the same error-then-result pattern as the other completion classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreateDemoLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Unlike the Boolean and Integer results, this Result can return Nothing, because the
        ''' conversion passes a null reference through unchanged.
        ''' </summary>
        Public ReadOnly Property Result() As CLS_LicenseInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference conversion: a CLS_LicenseInfo instance is returned as is, while an
                ' object of any other type throws InvalidCastException.
                Return CType(Me.results(0),CLS_LicenseInfo)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers the Integer returned by the asynchronous CreateProject call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreateProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to 0, so a zero Result cannot be told apart from a missing
                ' value. With Option Strict Off, a boxed string such as "42" is converted to 42
                ' rather than rejected.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Has the same shape as CreateProjectCompletedEventArgs but is a separate type, so handlers
    ''' for the two calls cannot be swapped by accident.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CreateTrainingProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Same conversion as in CreateProject: element 0 becomes an Integer, and Nothing
                ' reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Delivers the Boolean returned by the asynchronous DeleteProject call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DeleteProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Reached only after the error and cancellation checks pass. As in
                ' CanCreateNewProject, Nothing in element 0 reads as False, which looks the same
                ' as a returned False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace

' Defines the data shapes a SOAP web service client exchanges with its service. Four plain record
' classes are read and written by XmlSerializer as elements in the namespace set by their XmlType
' attribute, and a family of event-argument classes delivers the outcome of asynchronous calls.
' Every record property reads or writes one private field with no checks, so whatever the XML
' carried, including missing elements, lands unchanged in the object. CLS_SuperUserInfo nests an
' array of CLS_RelGroupUserInfo. Each CompletedEventArgs class wraps a results array and exposes
' its first element, typed, through Result, which first rethrows any error or cancellation of the
' call.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DbMinetraWS
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CLS_ProjectInfo
        
        ''' <summary>
        ''' Id is a 32-bit Integer, so when its element is absent from the XML it stays 0, and a
        ''' zero here cannot be told apart from an explicit 0 sent by the service.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Date is a value type, so a missing CreationDate element leaves Date.MinValue rather than
        ''' Nothing; code that shows or compares this value must treat Date.MinValue as "not set".
        ''' </summary>
        Private creationDateField As Date
        
        Private projectNameField As String
        
        ''' <summary>
        ''' ProjectKey is an ordinary string with no format or length check; like ProjectName it is
        ''' Nothing when its element is absent.
        ''' </summary>
        Private projectKeyField As String
        
        ''' <summary>
        ''' The Ebook, Welravia and Password groups each carry server, user, password and database as
        ''' four separate strings. Nothing here links them to CLS_SQLConnectionInfo or checks that a
        ''' group is complete. Any of them may be Nothing when its element is absent.
        ''' </summary>
        Private ebookServerField As String
        
        Private ebookUserField As String
        
        Private ebookPasswordField As String
        
        Private ebookDataBaseField As String
        
        Private welraviaServerField As String
        
        Private welraviaUserField As String
        
        Private welraviaPasswordField As String
        
        Private welraviaDataBaseField As String
        
        Private passwordServerField As String
        
        Private passwordUserField As String
        
        Private passwordPasswordField As String
        
        Private passwordDataBaseField As String
        
        ''' <summary>
        ''' LicenseObjectId and LicenseSerial are kept as free text; nothing here parses them or
        ''' ties them to Id, so any format rule belongs to whoever fills or reads them.
        ''' </summary>
        Private licenseObjectIdField As String
        
        Private licenseSerialField As String
        
        ''' <summary>
        ''' Exe_Version is text, not a System.Version, so comparing two values as strings orders
        ''' them character by character: "10.0" sorts before "9.0".
        ''' </summary>
        Private exe_VersionField As String
        
        ''' <summary>
        ''' Consecutivo is an Integer, so a number in the XML beyond the Integer range makes
        ''' deserialization throw instead of wrapping, and an absent element leaves 0.
        ''' </summary>
        Private consecutivoField As Integer
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                ' The value is stored as given; negative or zero ids are accepted without
                ' complaint.
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreationDate() As Date
            Get
                Return Me.creationDateField
            End Get
            Set
                ' The Date is kept exactly as assigned, including its Kind; nothing here converts
                ' it to UTC or local time.
                Me.creationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ProjectName() As String
            Get
                Return Me.projectNameField
            End Get
            Set
                ' Nothing and an empty string are different here: XmlSerializer leaves out the
                ' element for Nothing but writes an empty element for "", which reads back as "".
                Me.projectNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ProjectKey() As String
            Get
                Return Me.projectKeyField
            End Get
            Set
                Me.projectKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookServer() As String
            Get
                Return Me.ebookServerField
            End Get
            Set
                ' Setting one member of a connection group leaves the other three untouched, so a
                ' caller switching a group to another server must assign all four to avoid mixing
                ' old and new values.
                Me.ebookServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookUser() As String
            Get
                Return Me.ebookUserField
            End Get
            Set
                Me.ebookUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookPassword() As String
            Get
                Return Me.ebookPasswordField
            End Get
            Set
                ' Because the class carries SerializableAttribute, this field, like every other
                ' private field of the class, is part of the object's binary-serialized form.
                Me.ebookPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EbookDataBase() As String
            Get
                Return Me.ebookDataBaseField
            End Get
            Set
                Me.ebookDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WelraviaServer() As String
            Get
                Return Me.welraviaServerField
            End Get
            Set
                Me.welraviaServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WelraviaUser() As String
            Get
                Return Me.welraviaUserField
            End Get
            Set
                Me.welraviaUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WelraviaPassword() As String
            Get
                Return Me.welraviaPasswordField
            End Get
            Set
                Me.welraviaPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WelraviaDataBase() As String
            Get
                Return Me.welraviaDataBaseField
            End Get
            Set
                Me.welraviaDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordServer() As String
            Get
                Return Me.passwordServerField
            End Get
            Set
                Me.passwordServerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordUser() As String
            Get
                Return Me.passwordUserField
            End Get
            Set
                Me.passwordUserField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordPassword() As String
            Get
                Return Me.passwordPasswordField
            End Get
            Set
                ' PasswordPassword is the password member of the Password group, separate from
                ' EbookPassword and WelraviaPassword; the repeated word comes from the group
                ' prefix plus the member name.
                Me.passwordPasswordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PasswordDataBase() As String
            Get
                Return Me.passwordDataBaseField
            End Get
            Set
                Me.passwordDataBaseField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseObjectId() As String
            Get
                Return Me.licenseObjectIdField
            End Get
            Set
                Me.licenseObjectIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LicenseSerial() As String
            Get
                Return Me.licenseSerialField
            End Get
            Set
                Me.licenseSerialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Exe_Version() As String
            Get
                Return Me.exe_VersionField
            End Get
            Set
                Me.exe_VersionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Consecutivo() As Integer
            Get
                Return Me.consecutivoField
            End Get
            Set
                Me.consecutivoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CLS_RelGroupUserInfo
        
        ''' <summary>
        ''' This Id is a Long (64-bit) while GroupId and UserId are Integer, so copying Id into an
        ''' Integer with CInt overflows for values above 2147483647.
        ''' </summary>
        Private idField As Long
        
        Private groupIdField As Integer
        
        ''' <summary>
        ''' GroupId and UserId are bare numbers; nothing here checks that either exists, and
        ''' duplicate pairs inside a MemberOf array are kept as sent.
        ''' </summary>
        Private userIdField As Integer
        
        ''' <summary>
        ''' XmlSerializer writes an enumeration as its member name, not its number, so element text
        ''' that names no member of Estados makes deserialization throw; an absent element leaves
        ''' the enumeration's zero value.
        ''' </summary>
        Private estadoField As Estados
        
        ''' <summary>
        ''' The name is CreateDate, not CreationDate as in CLS_ProjectInfo, so the XML element names
        ''' differ too and mapping code must pair them by hand.
        ''' </summary>
        Private createDateField As Date
        
        ''' <summary>
        ''' CreateUser is a user number of the same Integer width as UserId, not a reference to a
        ''' user object.
        ''' </summary>
        Private createUserField As Integer
        
        '''<remarks/>
        Public Property Id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property GroupId() As Integer
            Get
                Return Me.groupIdField
            End Get
            Set
                Me.groupIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserId() As Integer
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Estado() As Estados
            Get
                Return Me.estadoField
            End Get
            Set
                Me.estadoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreateDate() As Date
            Get
                Return Me.createDateField
            End Get
            Set
                Me.createDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreateUser() As Integer
            Get
                Return Me.createUserField
            End Get
            Set
                Me.createUserField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CLS_SQLConnectionInfo
        
        ''' <summary>
        ''' The four strings are separate values; nothing here builds a connection string from them
        ''' or requires any to be set, and each may be Nothing.
        ''' </summary>
        Private serverField As String
        
        Private userNameField As String
        
        ''' <summary>
        ''' Member names differ from the groups in CLS_ProjectInfo (UserName and Database here, User
        ''' and DataBase there), so copying between the two classes has to pair members explicitly.
        ''' </summary>
        Private passwordField As String
        
        Private databaseField As String
        
        '''<remarks/>
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Database() As String
            Get
                Return Me.databaseField
            End Get
            Set
                Me.databaseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CLS_SuperUserInfo
        
        Private idField As Integer
        
        Private initialsField As String
        
        Private nameField As String
        
        Private loginField As String
        
        ''' <summary>
        ''' Password is stored and returned exactly as the service sends it; this class neither
        ''' transforms nor checks it.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' PositionId and Level are plain Integers; nothing here bounds Level or checks PositionId
        ''' against a list.
        ''' </summary>
        Private positionIdField As Integer
        
        Private levelField As Integer
        
        ''' <summary>
        ''' InitialDay and FinalDay are Short, range -32768 to 32767; nothing checks that InitialDay
        ''' is not greater than FinalDay.
        ''' </summary>
        Private initialDayField As Short
        
        Private finalDayField As Short
        
        ''' <summary>
        ''' InitialHour and FinalHour are full Date values, so they carry a date part as well as a
        ''' time, and both are Date.MinValue when their elements are absent.
        ''' </summary>
        Private initialHourField As Date
        
        Private finalHourField As Date
        
        ''' <summary>
        ''' Days is text held next to the numeric InitialDay and FinalDay; nothing here keeps the
        ''' two forms consistent.
        ''' </summary>
        Private daysField As String
        
        Private emailField As String
        
        Private codeField As String
        
        ''' <summary>
        ''' ChiefId points to another user only by number; nothing prevents it equalling this user's
        ''' own Id or 0.
        ''' </summary>
        Private chiefIdField As Integer
        
        ''' <summary>
        ''' UseMail reads False when absent and is independent of Email; a True value with an empty
        ''' Email is accepted.
        ''' </summary>
        Private useMailField As Boolean
        
        Private memberOfField() As CLS_RelGroupUserInfo
        
        Private telefonoField As String
        
        '''<remarks/>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Initials() As String
            Get
                Return Me.initialsField
            End Get
            Set
                Me.initialsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Login() As String
            Get
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PositionId() As Integer
            Get
                Return Me.positionIdField
            End Get
            Set
                Me.positionIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Level() As Integer
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InitialDay() As Short
            Get
                Return Me.initialDayField
            End Get
            Set
                Me.initialDayField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FinalDay() As Short
            Get
                Return Me.finalDayField
            End Get
            Set
                Me.finalDayField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property InitialHour() As Date
            Get
                Return Me.initialHourField
            End Get
            Set
                Me.initialHourField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FinalHour() As Date
            Get
                Return Me.finalHourField
            End Get
            Set
                Me.finalHourField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Days() As String
            Get
                Return Me.daysField
            End Get
            Set
                Me.daysField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ChiefId() As Integer
            Get
                Return Me.chiefIdField
            End Get
            Set
                Me.chiefIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UseMail() As Boolean
            Get
                Return Me.useMailField
            End Get
            Set
                Me.useMailField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property MemberOf() As CLS_RelGroupUserInfo()
            Get
                ' The getter returns the stored array itself, not a copy, so changing an element
                ' through it changes this object; it is Nothing when the array was never set.
                Return Me.memberOfField
            End Get
            Set
                ' The caller's array reference is kept, so later changes the caller makes to that
                ' array show up in this object.
                Me.memberOfField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Telefono() As String
            Get
                Return Me.telefonoField
            End Get
            Set
                Me.telefonoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class DeleteProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' results holds the raw return values of the call and is hidden from the debugger's
        ''' variable windows; its typed first element is read through Result.
        ''' </summary>
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in the same assembly can create these; Result
        ''' reads index 0, so a successful call needs an array with at least one element.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class records exception, cancelled and userState; they back Error,
            ' Cancelled and UserState and decide what RaiseExceptionIfNecessary does.
            MyBase.New(exception, cancelled, userState)
            ' The array is stored by reference, with no copy and no length check.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' This throws before results is touched: a TargetInvocationException wrapping
                ' Error when an error was recorded, otherwise an InvalidOperationException when
                ' Cancelled is True, so a failed call with results set to Nothing is harmless
                ' until Result is read.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer is a run-time conversion: a boxed 42 gives 42,
                ' Nothing gives 0, the string "42" also gives 42, and a non-numeric string throws
                ' InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetDbMinetraConnectionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_SQLConnectionInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' Casting to a class passes Nothing through, so a call that returned no connection
                ' yields Result = Nothing rather than an exception; an object of another type
                ' throws InvalidCastException.
                Return CType(Me.results(0),CLS_SQLConnectionInfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_ProductoSatelliteInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' Each read of Result repeats the error check and returns the same object, because
                ' results is never replaced after construction.
                Return CType(Me.results(0),CLS_ProductoSatelliteInfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetProductsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_ProductoSatelliteInfo()
            Get
                Me.RaiseExceptionIfNecessary
                ' The array in results(0) is returned itself; Nothing and an empty array are
                ' different outcomes, so callers should check both before indexing.
                Return CType(Me.results(0),CLS_ProductoSatelliteInfo())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_ProjectInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' On success with no project sent back, Result is Nothing, not an empty
                ' CLS_ProjectInfo.
                Return CType(Me.results(0),CLS_ProjectInfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetProjectsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_ProjectInfo()
            Get
                Me.RaiseExceptionIfNecessary
                ' Each element is a CLS_ProjectInfo whose unsent values hold their defaults, for
                ' example Id 0 and CreationDate Date.MinValue.
                Return CType(Me.results(0),CLS_ProjectInfo())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class GetRootUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As CLS_SuperUserInfo
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned user carries its MemberOf array inside the same object, so group
                ' links arrive with this one result.
                Return CType(Me.results(0),CLS_SuperUserInfo)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String turns Nothing into Nothing and a boxed number into
                ' its text instead of rejecting it.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SaveDbMinetraConnectionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Result is only the integer the service returned; nothing here reads it as
                ' success or failure, so the caller decides what each value means.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SaveLicenceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' On a cancelled call this throws even when results holds a value, because the
                ' check runs before the array is read.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SaveProductCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Traced: results = {7}, no error, Cancelled False, so the check passes and Result
                ' returns 7.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SaveProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Result has no setter, and results is set only in the constructor, so the value
                ' cannot change once the event arguments exist.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Partial Public Class SaveRootUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)>  _
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' The check and the cast run on every read; a handler that needs the value several
                ' times can keep it in a local after one read.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace

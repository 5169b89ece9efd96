' Holds one product record with its name, version, description, URL, executable file, icon,
' license and two dates, as exchanged with the DbMinetraWS service. XmlSerializer maps each public
' property to an element of the same name in the namespace set by XmlType. Each property only
' reads or writes its backing field. There is no logic or validation, so values arrive exactly as
' the service sent them.
Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace DbMinetraWS

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml","4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CLS_ProductoSatelliteInfo
    
    Private idField As Integer
    
    Private nameField As String
    
    Private versionField As String
    
    Private descriptionField As String
    
    Private uRLField As String
    
    Private exeFileField As String
    
    Private iconField As String
    
    Private expirationDateField As Date
    
    Private licenseField As String
    
    Private installationDateField As Date
    
    ''' <summary>
    ''' Integer and Date properties are value types, so they are always written out; an unset Id
    ''' serializes as 0.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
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
    
    Public Property Version() As String
        Get
            Return Me.versionField
        End Get
        Set
            Me.versionField = value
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
    
    ''' <summary>
    ''' A string property left as Nothing is omitted from the XML, and a missing element leaves the
    ''' property as Nothing when the record is read.
    ''' </summary>
    Public Property URL() As String
        Get
            Return Me.uRLField
        End Get
        Set
            Me.uRLField = value
        End Set
    End Property
    
    Public Property ExeFile() As String
        Get
            Return Me.exeFileField
        End Get
        Set
            Me.exeFileField = value
        End Set
    End Property
    
    Public Property Icon() As String
        Get
            Return Me.iconField
        End Get
        Set
            Me.iconField = value
        End Set
    End Property
    
    ''' <summary>
    ''' An unset date holds Date.MinValue and is serialized as that value rather than omitted, so a
    ''' missing date cannot be told apart from the minimum date.
    ''' </summary>
    Public Property ExpirationDate() As Date
        Get
            Return Me.expirationDateField
        End Get
        Set
            Me.expirationDateField = value
        End Set
    End Property
    
    Public Property License() As String
        Get
            Return Me.licenseField
        End Get
        Set
            Me.licenseField = value
        End Set
    End Property
    
    Public Property InstallationDate() As Date
        Get
            Return Me.installationDateField
        End Get
        Set
            Me.installationDateField = value
        End Set
    End Property
End Class
End Namespace

' Defines a SOAP header that carries a username and password along with calls to the DbMinetraWS
' service. As a SoapHeader subclass it is written into the header element by XmlSerializer, in the
' namespace set by its XmlType and XmlRoot attributes. Each property simply reads or writes its
' private backing field.
Imports System
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace DbMinetraWS

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml","4.8.3761.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://tempuri.org/", IsNullable:=false)>  _
Public Class AuthHeader
    Inherits System.Web.Services.Protocols.SoapHeader
    
    Private usernameField As String
    
    Private passwordField As String
    
    Private anyAttrField() As System.Xml.XmlAttribute
    
    Public Property Username() As String
        Get
            Return Me.usernameField
        End Get
        Set
            Me.usernameField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The value is kept and sent exactly as assigned; this class does no encoding or hashing.
    ''' </summary>
    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Attributes on the incoming header element that match no property are collected here during
    ''' deserialization and written back on serialization; Nothing means there are none.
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

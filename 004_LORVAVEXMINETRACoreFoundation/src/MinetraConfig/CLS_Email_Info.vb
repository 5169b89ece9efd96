' Carries one e-mail account's settings (server, port, SSL flag, login, code, name and
' description) as a data contract exchanged with the configuration service. Each property setter
' stores the new value and raises PropertyChanged only when the value differs, so bound views
' refresh without redundant notifications. ExtensionData keeps any members the contract does not
' declare, so data sent with extra members survives a round trip through this type.
Namespace MinetraConfig
''' <summary>
''' The contract Name and Namespace must match the ones the service uses. If they differ, the
''' serializer cannot match incoming data to this type.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), _
 System.Runtime.Serialization.DataContractAttribute(Name:="CLS_Email_Info", [Namespace]:="http://schemas.datacontract.org/2004/07/MinetraConfigCore.EntityObjects"), _
 System.Diagnostics.DebuggerStepThrough()> _
Public Class CLS_Email_Info
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' NonSerialized makes binary serialization skip this field. Data contract serialization
    ''' reaches the extra data through the ExtensionData property instead.
    ''' </summary>
    <System.NonSerialized(), _
     System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets binary data that lacks this field still deserialize, and the field keeps
    ''' its default value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()> _
    Private CodeField As String

    <System.Runtime.Serialization.OptionalField()> _
    Private DescriptionField As String

    <System.Runtime.Serialization.OptionalField()> _
    Private EmailField As String

    <System.Runtime.Serialization.OptionalField()> _
    Private IdField As Integer

    <System.Runtime.Serialization.OptionalField()> _
    Private NameField As String

    <System.Runtime.Serialization.OptionalField()> _
    Private PasswordField As String

    <System.Runtime.Serialization.OptionalField()> _
    Private PortField As Double

    <System.Runtime.Serialization.OptionalField()> _
    Private SSLField As Boolean

    <System.Runtime.Serialization.OptionalField()> _
    Private ServerField As String

    ''' <summary>
    ''' DataContractSerializer fills this with unrecognised members when it reads and writes them
    ''' back when it serializes.
    ''' </summary>
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(ByVal Value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = Value
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Code() As String
        Get
            Return Me.CodeField
        End Get
        Set(ByVal value As String)
            ' Strings are compared by reference, not by content. Assigning an equal string that is
            ' a different instance therefore still raises PropertyChanged.
            If Not Object.ReferenceEquals(Me.CodeField, value) Then
                Me.CodeField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Description() As String
        Get
            Return Me.DescriptionField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.DescriptionField, value) Then
                Me.DescriptionField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Email() As String
        Get
            Return Me.EmailField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.EmailField, value) Then
                Me.EmailField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set(ByVal value As Integer)
            ' Value-type properties are compared with Equals, so assigning the same number again
            ' raises no event.
            If Not Me.IdField.Equals(value) Then
                Me.IdField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Name() As String
        Get
            Return Me.NameField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.NameField, value) Then
                Me.NameField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Password() As String
        Get
            Return Me.PasswordField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.PasswordField, value) Then
                Me.PasswordField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Port is a Double, so callers that need an integer port must convert it themselves.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Port() As Double
        Get
            Return Me.PortField
        End Get
        Set(ByVal value As Double)
            If Not Me.PortField.Equals(value) Then
                Me.PortField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property SSL() As Boolean
        Get
            Return Me.SSLField
        End Get
        Set(ByVal value As Boolean)
            If Not Me.SSLField.Equals(value) Then
                Me.SSLField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMemberAttribute()> _
    Public Property Server() As String
        Get
            Return Me.ServerField
        End Get
        Set(ByVal value As String)
            If Not Object.ReferenceEquals(Me.ServerField, value) Then
                Me.ServerField = value
                Me.RaisePropertyChanged("")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Every setter raises this with an empty property name. INotifyPropertyChanged listeners read
    ''' that as all properties having changed, so a binding refreshes every field after any single
    ''' change.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Derived classes can call this to raise the event for a specific property name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

End Class
End Namespace

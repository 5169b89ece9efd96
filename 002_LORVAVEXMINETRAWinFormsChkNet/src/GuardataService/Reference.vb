' Defines the WCF data contracts and the client proxy used to talk to the service behind the
' GuardataService namespace. ConnectionInfo and ContactInfo are the messages that cross the wire,
' and ServiceClient passes each interface call on to the channel that its ClientBase base manages.
' Outgoing data travels as method arguments such as a contact, a user name or ids. Replies come
' back as contact or connection objects, Booleans or Integers, read by the DataContractSerializer.
' Both contract classes raise PropertyChanged from their setters so bound controls can refresh.
' Both also keep unknown incoming members in ExtensionData so those members survive a round trip.
Namespace GuardataService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ConnectionInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjec"& _
        "ts"),  _
     System.SerializableAttribute()>  _
    Public Class ConnectionInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized makes the formatters reached through the Serializable attribute skip this
        ''' field. Only the DataContractSerializer fills it, with the elements this class does not
        ''' declare.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this field
        ''' instead of throwing. The same holds for each OptionalField below.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LoginField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServerField As String
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids. The serializer writes this data back
        ''' out, so members the service sent but this class does not know are re-emitted unchanged.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Login() As String
            Get
                Return Me.LoginField
            End Get
            Set
                ' Compares references, not contents. Assigning Nothing over Nothing, or the same
                ' instance again, raises no event. An equal string held in a different instance
                ' still raises PropertyChanged: for example, "admin" typed into a text box twice
                ' yields two instances.
                If (Object.ReferenceEquals(Me.LoginField, value) <> true) Then
                    Me.LoginField = value
                    Me.RaisePropertyChanged("Login")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' Password is an ordinary DataMember string, so it is serialized into the message
                ' just like Login and Server.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Server() As String
            Get
                Return Me.ServerField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ServerField, value) <> true) Then
                    Me.ServerField = value
                    Me.RaisePropertyChanged("Server")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' In VB, RaiseEvent does nothing when no handler is attached, so setters can call this
        ''' before any binding exists. The name passed must match the property name exactly, or
        ''' bound controls will not refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjec"& _
        "ts"),  _
     System.SerializableAttribute()>  _
    Public Class ContactInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IdField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsActivatedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserNameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Id() As Integer
            Get
                Return Me.IdField
            End Get
            Set
                ' Value types are compared with Equals. Setting Id to 5 when it is already 5
                ' raises nothing, while changing it from 5 to 6 raises one PropertyChanged for
                ' "Id".
                If (Me.IdField.Equals(value) <> true) Then
                    Me.IdField = value
                    Me.RaisePropertyChanged("Id")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsActivated() As Boolean
            Get
                Return Me.IsActivatedField
            End Get
            Set
                ' Uses the same value test as Id, so only a real flip between True and False
                ' notifies listeners.
                If (Me.IsActivatedField.Equals(value) <> true) Then
                    Me.IsActivatedField = value
                    Me.RaisePropertyChanged("IsActivated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserName() As String
            Get
                Return Me.UserNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserNameField, value) <> true) Then
                    Me.UserNameField = value
                    Me.RaisePropertyChanged("UserName")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServiceClient
        Inherits System.ServiceModel.ClientBase(Of LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService)
        Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService
        
        Public Sub DoWork() Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.DoWork
            ' If the client was not opened explicitly, ClientBase opens the channel on the first
            ' call made through it.
            MyBase.Channel.DoWork
        End Sub
        
        Public Function HelloWorld() As String Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.HelloWorld
            Return MyBase.Channel.HelloWorld
        End Function
        
        Public Function GetUser(ByVal User As String) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetUser
            ' Returns whichever ContactInfo the reply deserializes to. A reply without a contact
            ' comes back as Nothing, so check the result before reading its properties.
            Return MyBase.Channel.GetUser(User)
        End Function
        
        Public Function GetUserById(ByVal UserId As Integer) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetUserById
            Return MyBase.Channel.GetUserById(UserId)
        End Function
        
        Public Function ActivateUser(ByVal UserId As Integer) As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ActivateUser
            ' Sends only the id. The contact state after the call, including IsActivated, is read
            ' from the returned object, not from any local copy.
            Return MyBase.Channel.ActivateUser(UserId)
        End Function
        
        Public Function ContactConfigurationIsValid(ByVal ContactInfo As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactConfigurationIsValid
            ' The whole ContactInfo is serialized, including its ExtensionData, and the service's
            ' verdict comes back as a Boolean.
            Return MyBase.Channel.ContactConfigurationIsValid(ContactInfo)
        End Function
        
        Public Function ContactEmailExists(ByVal Email As String) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactEmailExists
            Return MyBase.Channel.ContactEmailExists(Email)
        End Function
        
        Public Function ContactUserNameExists(ByVal UserName As String) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.ContactUserNameExists
            Return MyBase.Channel.ContactUserNameExists(UserName)
        End Function
        
        Public Function SaveContact(ByVal ContactInfo As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ContactInfo) As Integer Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.SaveContact
            ' The Integer returned comes straight from the service; this client gives it no
            ' meaning of its own.
            Return MyBase.Channel.SaveContact(ContactInfo)
        End Function
        
        Public Function RegisterGuardataPurchase(ByVal GuardataUserId As Integer, ByVal LicenseOrderId As Integer) As Boolean Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.RegisterGuardataPurchase
            ' The two Integers are sent in this order, a user id followed by an order id, so
            ' swapping them at a call site would still compile.
            Return MyBase.Channel.RegisterGuardataPurchase(GuardataUserId, LicenseOrderId)
        End Function
        
        Public Function GetGuardataConnectionInfo() As LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ConnectionInfo Implements LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.IService.GetGuardataConnectionInfo
            ' Sends no arguments; the reply alone decides which server, login and password end up
            ' in the returned ConnectionInfo.
            Return MyBase.Channel.GetGuardataConnectionInfo
        End Function
    End Class
End Namespace

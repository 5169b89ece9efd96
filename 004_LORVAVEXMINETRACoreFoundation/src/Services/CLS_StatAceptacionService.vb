' Wraps a WCF statistical service behind three synchronous calls, each authenticated with the
' username and password stored at construction. Every operation builds its binding and endpoint
' through CLS_SupportServiceModel for the "StatisticalService.IService" contract, creates a new
' ServiceClient, sets the credentials, makes one call and then closes or aborts the channel.
' Failures are rethrown as a new Exception whose message wraps the original, and only
' SaveStatistics maps an inner INCORRECT_LOGIN message to a dedicated login error. The
' StatisticalService namespace holds the data contract sent by SubmitCheck and the proxy whose
' methods forward to the channel.
Namespace Services

Public Class CLS_StatisticalService
    ''' <summary>
    ''' Holds the same contract name that each operation passes as a literal to
    ''' CLS_SupportServiceModel.
    ''' </summary>
    Public Const contract_name As String = "StatisticalService.IService"

    ''' <summary>
    ''' Keeps the username and password as given; they are sent unchanged as client credentials with
    ''' every later call.
    ''' </summary>
    Public Sub New(ByVal username As String, ByVal password As String)
        Me.Credentials = New ClientCredentials
        Me.Credentials.Username = username
        Me.Credentials.Password = password
    End Sub

    Public Property Credentials As ClientCredentials

#Region "Operaciones"
    ''' <summary>
    ''' Returns the integer array the service produces for the given string; this is the one
    ''' operation that widens the timeouts and turns a rejected login into its own message.
    ''' </summary>
    Public Function SaveStatistics(ByVal stads_info As String) As Int32()
        Try
            Dim xservice As New PROCNASA.BusinessLayer.CLS_SupportServiceModel("StatisticalService.IService")
            ' TimeSpan.Parse reads these as hours:minutes:seconds, so a send may take up to two
            ' minutes and opening or closing the channel up to four.
            xservice.WSHttpBinding_.SendTimeout = TimeSpan.Parse("00:02:00")
            xservice.WSHttpBinding_.CloseTimeout = TimeSpan.Parse("00:04:00")
            xservice.WSHttpBinding_.OpenTimeout = TimeSpan.Parse("00:04:00")

            ' A new client is built on every call, so no channel outlives one operation and
            ' nothing is shared between calls.
            Dim client As New CoreFoundation.StatisticalService.ServiceClient(xservice.WSHttpBinding_, xservice.EndpointAddress_)
            Try
                ' The credentials are assigned before the service call because that call opens the
                ' channel, and WCF does not allow client credentials to change once the channel is
                ' open.
                client.ClientCredentials.UserName.UserName = Me.Credentials.Username
                client.ClientCredentials.UserName.Password = Me.Credentials.Password

                ' The Finally block runs after this value is obtained and before it reaches the
                ' caller, so the channel is released on success as well as on failure.
                Return client.SaveStatistics(stads_info)
            Finally
                ' Close runs only when the client reached the Opened state. In any other state
                ' the channel is aborted.
                If client.State = ServiceModel.CommunicationState.Opened Then
                    client.Close()
                Else
                    client.Abort()
                End If
            End Try
        Catch ex As Exception
            ' The login check needs an inner exception; for example an inner message of "
            ' incorrect_login " becomes "INCORRECT_LOGIN" after ToUpper and Trim and matches,
            ' while any other text falls through to the generic error below.
            If ex.InnerException IsNot Nothing Then
                If ex.InnerException.Message.ToUpper.Trim = "INCORRECT_LOGIN" Then
                    Throw New Exception("El usuario y/o password del Statistical service es invalido.")
                End If
            End If
            ' Only the original message text is carried over; the thrown exception does not keep
            ' the original as its InnerException.
            Throw New Exception(String.Format("Ha ocurrido un error al conectar con el Statistical Service. {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Sends one product check record and returns the integer the service answers with, using
    ''' whatever timeouts CLS_SupportServiceModel sets, since none are changed here.
    ''' </summary>
    Public Function SubmitCheck(check_info As CoreFoundation.StatisticalService.CLS_ProductCheck_Info) As Int32
        Try
            Dim xservice As New PROCNASA.BusinessLayer.CLS_SupportServiceModel("StatisticalService.IService")
            Dim client As New CoreFoundation.StatisticalService.ServiceClient(xservice.WSHttpBinding_, xservice.EndpointAddress_)
            Try
                client.ClientCredentials.UserName.UserName = Me.Credentials.Username
                client.ClientCredentials.UserName.Password = Me.Credentials.Password

                Return client.SubmitCheck(check_info)
            Finally
                ' Closing a faulted channel throws, so checking the state first keeps a failed
                ' call from raising a second exception in Finally and hiding the first.
                If client.State = ServiceModel.CommunicationState.Opened Then
                    client.Close()
                Else
                    client.Abort()
                End If
            End Try
        Catch ex As Exception
            ' Every failure, including a rejected login, is reported with the same generic message
            ' plus the original text.
            Throw New Exception(String.Format("Ha ocurrido un error al conectar con el Statistical Service. {0}", ex.Message))
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Asks the service for the date of the last verification recorded for a product name and hash,
    ''' and returns it as given.
    ''' </summary>
    Public Function GetLastProductVerification(product_name As String, hash As String) As Date
        Try
            Dim supportService As New PROCNASA.BusinessLayer.CLS_SupportServiceModel("StatisticalService.IService")
            Dim client As New CoreFoundation.StatisticalService.ServiceClient(supportService.WSHttpBinding_, supportService.EndpointAddress_)
            Try
                client.ClientCredentials.UserName.UserName = Me.Credentials.Username
                client.ClientCredentials.UserName.Password = Me.Credentials.Password

                Return client.GetLastProductVerification(product_name, hash)
            Finally
                If client.State = ServiceModel.CommunicationState.Opened Then
                    client.Close()
                Else
                    client.Abort()
                End If
            End Try
        Catch ex As Exception
            Throw New Exception(String.Format("Ha ocurrido un error al conectar con el Statistical Service. {0}", ex.Message))
        End Try
    End Function

#End Region

    Public Class ClientCredentials
        Public Property Username As String
        Public Property Password As String
    End Class

End Class

End Namespace

Namespace StatisticalService

<System.Serializable(),
 System.CodeDom.Compiler.GeneratedCode("System.Runtime.Serialization", "4.0.0.0"),
 System.Diagnostics.DebuggerStepThrough(),
 System.Runtime.Serialization.DataContract(Name:="CLS_ProductCheck_Info", [Namespace]:="http://schemas.datacontract.org/2004/07/StatisticalServiceCore.EntityObjects")>
Partial Public Class CLS_ProductCheck_Info
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Holds data members sent by the service that this class does not declare, so they go back out
    ''' when the object is serialized again; the field itself is excluded from runtime
    ''' serialization.
    ''' </summary>
    <System.NonSerialized()>
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    ''' <summary>
    ''' OptionalField lets serialized data that lacks this member still load; the member then keeps
    ''' its default value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()>
    Private FechaVerificacionField As Date

    <System.Runtime.Serialization.OptionalField()>
    Private HashField As String

    <System.Runtime.Serialization.OptionalField()>
    Private IdField As Integer

    <System.Runtime.Serialization.OptionalField()>
    Private LicenciaMinetraField As String

    <System.Runtime.Serialization.OptionalField()>
    Private LicenciaProductoField As String

    <System.Runtime.Serialization.OptionalField()>
    Private ProductoField As String

    <System.Runtime.Serialization.OptionalField()>
    Private ReferenciaField As String

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set(value As System.Runtime.Serialization.ExtensionDataObject)
            Me.extensionDataField = value
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property FechaVerificacion() As Date
        Get
            Return Me.FechaVerificacionField
        End Get
        Set(value As Date)
            ' The event is raised only when the value actually changes, so assigning the same date
            ' twice notifies listeners once.
            If Not Me.FechaVerificacionField.Equals(value) Then
                Me.FechaVerificacionField = value
                Me.RaisePropertyChanged("FechaVerificacion")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Hash() As String
        Get
            Return Me.HashField
        End Get
        Set(value As String)
            ' Strings are compared by reference, so a new string with the same text as the current
            ' one still replaces it and raises the event.
            If Not Object.ReferenceEquals(Me.HashField, value) Then
                Me.HashField = value
                Me.RaisePropertyChanged("Hash")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Id() As Integer
        Get
            Return Me.IdField
        End Get
        Set(value As Integer)
            If Not Me.IdField.Equals(value) Then
                Me.IdField = value
                Me.RaisePropertyChanged("Id")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property LicenciaMinetra() As String
        Get
            Return Me.LicenciaMinetraField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.LicenciaMinetraField, value) Then
                Me.LicenciaMinetraField = value
                Me.RaisePropertyChanged("LicenciaMinetra")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property LicenciaProducto() As String
        Get
            Return Me.LicenciaProductoField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.LicenciaProductoField, value) Then
                Me.LicenciaProductoField = value
                Me.RaisePropertyChanged("LicenciaProducto")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Producto() As String
        Get
            Return Me.ProductoField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.ProductoField, value) Then
                Me.ProductoField = value
                Me.RaisePropertyChanged("Producto")
            End If
        End Set
    End Property

    <System.Runtime.Serialization.DataMember()>
    Public Property Referencia() As String
        Get
            Return Me.ReferenciaField
        End Get
        Set(value As String)
            If Not Object.ReferenceEquals(Me.ReferenciaField, value) Then
                Me.ReferenciaField = value
                Me.RaisePropertyChanged("Referencia")
            End If
        End Set
    End Property

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' With no subscribers, RaiseEvent does nothing, so setting properties on an object nobody
        ' listens to has no further effect.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough(),
 System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")>
Partial Public Class ServiceClient
    Inherits System.ServiceModel.ClientBase(Of IService)
    Implements IService

    ''' <summary>
    ''' Each synchronous method forwards its arguments unchanged to the channel from ClientBase,
    ''' which is opened on the first such call, and returns the service's result as is.
    ''' </summary>
    Public Function SubmitCheck(ByVal check As CLS_ProductCheck_Info) As Integer Implements IService.SubmitCheck
        Return MyBase.Channel.SubmitCheck(check)
    End Function

    ''' <summary>
    ''' The Async variants return the channel's task directly, without waiting for it.
    ''' </summary>
    Public Function SubmitCheckAsync(ByVal check As CLS_ProductCheck_Info) As System.Threading.Tasks.Task(Of Integer) Implements IService.SubmitCheckAsync
        Return MyBase.Channel.SubmitCheckAsync(check)
    End Function

    Public Function GetLastProductVerification(ByVal product_name As String, ByVal hash As String) As Date Implements IService.GetLastProductVerification
        Return MyBase.Channel.GetLastProductVerification(product_name, hash)
    End Function

    Public Function GetLastProductVerificationAsync(ByVal product_name As String, ByVal hash As String) As System.Threading.Tasks.Task(Of Date) Implements IService.GetLastProductVerificationAsync
        Return MyBase.Channel.GetLastProductVerificationAsync(product_name, hash)
    End Function

    Public Function SaveStatistics(ByVal datos As String) As Integer() Implements IService.SaveStatistics
        Return MyBase.Channel.SaveStatistics(datos)
    End Function

    Public Function SaveStatisticsAsync(ByVal datos As String) As System.Threading.Tasks.Task(Of Integer()) Implements IService.SaveStatisticsAsync
        Return MyBase.Channel.SaveStatisticsAsync(datos)
    End Function

End Class

End Namespace

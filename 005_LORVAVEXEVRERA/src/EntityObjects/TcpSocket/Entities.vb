' Defines the message objects passed over a TCP socket link. Request carries an option and data
' with a fresh id and UTC timestamp, Response points back to a request through RequestId,
' ClientInfo describes a connected client, and ConnectionStatus reports link state. Request,
' Response and ClientInfo each serialize themselves through CLS_Json and wrap the result under
' their own constant ObjectId key, so all three share one envelope format.
Imports LORVAVEX.EVRERA.BusinessLayer
Namespace EntityObjects.TcpSocket

    Public Class ClientInfo
        Implements ICloneable

#Region "propiedades"
        Public Const ObjectId As String = "ce63dc9b-7512-4dc6-b510-5e7c62bbae6a"
        Public Property Id As String
        Public Property [Module] As String
        Public Property Name As String
        Public Property Description As String
        Public Property [Alias] As String
        Public Property Data As String
#End Region

        Public Function GetJsonString() As String
            Dim _json = CLS_Json.SerializeObject(Me)
            If (Not String.IsNullOrWhiteSpace(_json)) Then
                ' Drops only the first character of the serialized text, keeps the last, and
                ' places the rest inside an array keyed by ObjectId; e.g. a serializer result of
                ' {"Id":"a"} (10 chars) gives Substring(1, 9) = "Id":"a"}. Null or blank output is
                ' returned unchanged.
                _json = String.Format("{{""{0}"":[{1}]}}", ObjectId, _json.Substring(1, _json.Length - 1))
            End If

            Return _json
        End Function

        ''' <summary>
        ''' Shallow copy; every property is a String, so the copy shares the same immutable string
        ''' values.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function
    End Class

    Public Class Request
#Region "propiedades"
        Public Const ObjectId As String = "40c89ac1-e558-4941-b8a6-c1f399a73c0f"
        Public Property Id As String

        Public Property [Option] As String

        Public Property Data As String

        Private _RequestDate As Date
        Public Property RequestDate As Date
            Set(value As Date)
                ' SpecifyKind only relabels the kind as UTC and does not convert, so a local time
                ' keeps its clock value.
                _RequestDate = Date.SpecifyKind(value, DateTimeKind.Utc)
            End Set
            Get
                Return Date.SpecifyKind(_RequestDate, DateTimeKind.Utc)
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Each new request gets a fresh GUID id and the current UTC time; Option and Data stay
        ''' Nothing until set.
        ''' </summary>
        Public Sub New()
            Id = Guid.NewGuid.ToString()
            _RequestDate = Date.UtcNow
        End Sub
        Public Function GetJsonString() As String
            Dim _json = CLS_Json.SerializeObject(Me)
            If (Not String.IsNullOrWhiteSpace(_json)) Then
                _json = String.Format("{{""{0}"":[{1}]}}", ObjectId, _json.Substring(1, _json.Length - 1))
            End If

            Return _json
        End Function

    End Class
    Public Class Response
#Region "propiedades"
        Public Const ObjectId As String = "308edff9-9e20-48b3-a654-1c4cebaac82e"

        Public Property Id As String
        Public Property RequestId As String
        Public Property Data As String

        Private _ResponseDate As Date
        Public Property ResponseDate As Date
            Set(value As Date)
                _ResponseDate = Date.SpecifyKind(value, DateTimeKind.Utc)
            End Set
            Get
                Return Date.SpecifyKind(_ResponseDate, DateTimeKind.Utc)
            End Get
        End Property
#End Region

        Public Sub New()
            Id = Guid.NewGuid.ToString()
            _ResponseDate = Date.UtcNow
        End Sub

        Public Sub New(RequestId As String)
            Id = Guid.NewGuid.ToString()
            _ResponseDate = Date.UtcNow
            ' Links this response to the Request whose Id it answers.
            Me.RequestId = RequestId
        End Sub
        Public Function GetJsonString() As String
            Dim _json = CLS_Json.SerializeObject(Me)
            If (Not String.IsNullOrWhiteSpace(_json)) Then
                _json = String.Format("{{""{0}"":[{1}]}}", ObjectId, _json.Substring(1, _json.Length - 1))
            End If

            Return _json
        End Function
    End Class

    Public Class ConnectionStatus
#Region "properties"
        Public Property IsConnected As Boolean
        Public Property Status As eStatus
        Public Property MessageResult As String

#End Region

        Public Enum eStatus

            DISCONNECTED = 0
            CONNECTED = 1
            ''' <summary>
            ''' No member has value 2, so casting 2 to eStatus gives an unnamed value.
            ''' </summary>
            CONNECTION_ERROR = 3
        End Enum
    End Class
End Namespace

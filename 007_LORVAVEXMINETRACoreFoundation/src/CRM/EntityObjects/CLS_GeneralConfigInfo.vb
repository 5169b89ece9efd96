' Carries general configuration settings: a record id, the next client code and a
' front-replication switch, each backed by a private field, with Field_ constants naming their
' columns.
Namespace CRM.EntityObjects
Public Class CLS_GeneralConfigInfo
    ''' <summary>
    ''' Column names differ from property names: Id reads num_doc and AllowFrontReplication reads
    ''' FrontReplication.
    ''' </summary>
    Public Const Field_Id As String = "num_doc"
    Public Const Field_AllowFrontReplication As String = "FrontReplication"
    Public Const Field_ClientNextCode As String = "ClientNextCode"

    Private _id As Integer
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private _clientNextCode As String = String.Empty
    Private _allowFrontReplication As Boolean

    Public Property Id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property ClientNextCode As String
        Get
            Return _clientNextCode
        End Get
        Set(ByVal value As String)
            _clientNextCode = value
        End Set
    End Property

    Public Property AllowFrontReplication As Boolean
        Get
            Return _allowFrontReplication
        End Get
        Set(ByVal value As Boolean)
            _allowFrontReplication = value
        End Set
    End Property
End Class
End Namespace

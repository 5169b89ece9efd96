' Holds three strings, for the satellite, its version and its URL, each kept in a private field
' behind a read/write property that stores values unchecked.
Namespace Classes
Public Class CLS_SatelliteInfo
    ''' <summary>
    ''' Fields start as Nothing, so any property never assigned returns Nothing.
    ''' </summary>
    Private _satellite As String
    Private _version As String
    Private _URL As String

    Public Property Satellite As String
        Get
            Return _satellite
        End Get
        Set(value As String)
            _satellite = value
        End Set
    End Property
    Public Property Version As String
        Get
            Return _version
        End Get
        Set(value As String)
            _version = value
        End Set
    End Property

    Public Property URL As String
        Get
            Return _URL
        End Get
        Set(value As String)
            _URL = value
        End Set
    End Property
End Class
End Namespace

' Holds one hotel's server, port, status and administrator contact; the constructor sets the
' string properties to empty strings so they do not start as Nothing.
Namespace CRM.EntityObjects
    Public Class CLS_HotelInfo
        Public Sub New()
            Code = String.Empty
            Name = String.Empty
            Description = String.Empty
            Server = String.Empty
            ' StatType starts as the character F rather than the Char default, ChrW(0).
            StatType = "F"c
            ConnectionStatus = String.Empty
            EmailHotelAdministrator = String.Empty
        End Sub
        Public Property Id As Long
        Public Property Code As String
        Public Property Name As String
        Public Property Description As String
        Public Property Server As String
        Public Property Port As Integer
        Public Property StatType As Char
        Public Property ConnectionStatus As String
        Public Property EmailHotelAdministrator As String
    End Class
End Namespace

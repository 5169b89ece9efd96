' Holds one user record as settable properties, with a FieldName table giving a column-name string
' for each. The defaults span days 1 through 31 and times 00:00:00 through 23:59:59. MemberOf
' holds CLS_RelGroupUserInfo entries and starts as Nothing, so it must be assigned a list before
' entries are added.
Namespace DORVOVIK.EntityObjects
Public Class CLS_UserInfo

    ''' <summary>
    ''' Id is the only key in mixed case. The rest are upper case, so a case-sensitive lookup must
    ''' use these constants exactly.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const Initials As String = "INICPW"
        Public Const Name As String = "NOMBREPW"
        Public Const Login As String = "LOGIN"
        Public Const Password As String = "PASET"
        Public Const PositionId As String = "PUESTO"
        Public Const Level As String = "NIVEL"
        Public Const InitialDay As String = "DIAINI"
        Public Const FinalDay As String = "DIAFIN"
        Public Const InitialHour As String = "HORAINI"
        Public Const FinalHour As String = "HORAFIN"
        Public Const Days As String = "DIAS"
        Public Const Email As String = "EMAIL"
        Public Const Code As String = "CODIGO"
        Public Const ChiefId As String = "IDJEFE"
        Public Const UseEmail As String = "USAR_EMAIL"
    End Class

    Public Property Id As Int32
    Public Property Initials As String = String.Empty
    Public Property Name As String = String.Empty
    Public Property Login As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property PositionId As Int32
    Public Property Level As Int32
    ''' <summary>
    ''' 1 and 31 are the lowest and highest day numbers any month can have.
    ''' </summary>
    Public Property InitialDay As Int16 = 1
    Public Property FinalDay As Int16 = 31
    ''' <summary>
    ''' The two defaults share one calendar date and differ only in time, giving a span one second
    ''' short of a full day.
    ''' </summary>
    Public Property InitialHour As DateTime = New DateTime(2010, 1, 1, 0, 0, 0)
    Public Property FinalHour As DateTime = New DateTime(2010, 1, 1, 23, 59, 59)
    Public Property Days As String = String.Empty
    Public Property Email As String = String.Empty
    Public Property Code As String = String.Empty
    Public Property ChiefId As Int32
    ''' <summary>
    ''' The property is named UseMail while its FieldName constant is UseEmail, so any pairing of
    ''' properties to constants by name has to handle this one separately.
    ''' </summary>
    Public Property UseMail As Boolean
    Public Property MemberOf As List(Of CLS_RelGroupUserInfo)

End Class
End Namespace

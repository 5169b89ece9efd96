' Holds one user account, including its allowed range of days and hours, with FieldName naming the
' column for each stored property. MemberOf carries the user's group memberships as
' CLS_RelGroupUserInfo entries.
Namespace DORVOVIK.EntityObjects
    Public Class CLS_SuperUserInfo
        Public Class FieldName
            Public Const Id As String = "CVE_ENC"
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
            ''' <summary>
            ''' The column constant is UseEmail, while the matching property is named UseMail.
            ''' </summary>
            Public Const UseEmail As String = "USAR_EMAIL"
            Public Const Telefono As String = "TELEFONO"
        End Class

        Public Property Id As Integer
        Public Property Initials As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Login As String = String.Empty
        Public Property Password As String = String.Empty
        Public Property PositionId As Integer
        Public Property Level As Integer
        ''' <summary>
        ''' Defaults cover days 1 through 31 unless they are set.
        ''' </summary>
        Public Property InitialDay As Short = 1
        Public Property FinalDay As Short = 31
        ''' <summary>
        ''' Both default hours share one fixed day and run from midnight to 23:59:59, so only their
        ''' time parts differ.
        ''' </summary>
        Public Property InitialHour As DateTime = New DateTime(2010, 1, 1, 0, 0, 0)
        Public Property FinalHour As DateTime = New DateTime(2010, 1, 1, 23, 59, 59)
        Public Property Days As String = String.Empty
        Public Property Email As String = String.Empty
        Public Property Code As String = String.Empty
        Public Property ChiefId As Integer
        Public Property UseMail As Boolean
        ''' <summary>
        ''' MemberOf and Telefono have no initializer and stay Nothing until assigned, unlike the
        ''' strings above that start empty.
        ''' </summary>
        Public Property MemberOf As List(Of CLS_RelGroupUserInfo)
        Public Property Telefono As String
    End Class
End Namespace

' Forwards user lookups to CLS_User_DAL; only GetUserByLogin wraps the call in a Try, and that Try
' rethrows whatever it catches.
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.Corp.DataLayer

Namespace Corp.BusinessLayer
Public Class CLS_User_BAL
    Public Shared Function GetAllUsers() As DataTable
        Return CLS_User_DAL.GetAllUsers()
    End Function
    ''' <summary>
    ''' No return type is declared, so the CLS_USUARIO comes back typed as Object and callers must
    ''' cast it; GetUserByInitials behaves the same way.
    ''' </summary>
    Public Shared Function GetUserByLogin(ByVal Login As String)
        Try
            Dim Usuario As CLS_USUARIO = CLS_User_DAL.GetUserByLogin(Login)
            Return Usuario
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Shared Function GetUserByInitials(ByVal Initials As String)
        Return CLS_User_DAL.GetUserByInitials(Initials)
    End Function
    Public Shared Function GetUsersByGroup(ByVal GroupCode As String) As List(Of CLS_USUARIO)
        Return CLS_User_DAL.GetUsersByGroup(GroupCode)
    End Function
End Class
End Namespace

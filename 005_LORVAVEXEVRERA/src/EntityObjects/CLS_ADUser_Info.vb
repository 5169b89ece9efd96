' Plain data holder for one directory user account: its enabled flag, identity values (Guid,
' account and principal names), naming fields, and its creation, change and last-logon times.
Namespace EntityObjects
    Public Class CLS_ADUser_Info
        Property Enabled As Boolean
        Property Guid As Guid
        Property SamAccountName As String
        Property UserPrincipalName As String
        Property Name As String
        Property GivenName As String
        Property Surname As String
        Property DisplayName As String
        Property Description As String
        Property WhenCreated As DateTime
        Property WhenChanged As DateTime
        Property LastLogon As DateTime
    End Class
End Namespace

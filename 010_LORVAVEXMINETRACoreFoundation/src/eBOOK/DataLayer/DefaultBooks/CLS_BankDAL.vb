' Holds a connection string, filled at construction from the global configuration's system
' connection string when it exists.
Namespace eBOOK.DataLayer.DefaultBooks
Public Class CLS_BankDAL
    Public Const BookName As String = "eBank"

    Public Sub New()
        ' With no configuration, or an empty system connection string, ConnectionString stays
        ' Nothing until a caller sets it.
        If ( _
                   Not (LORVAVEX.EVRERA.[GLOBAL].CONFIG Is Nothing) AndAlso _
                   Not String.IsNullOrEmpty((LORVAVEX.EVRERA.[GLOBAL].CONFIG).SystemConnectionString) _
               ) Then
            Me.ConnectionString = (LORVAVEX.EVRERA.[GLOBAL].CONFIG).SystemConnectionString
        End If
    End Sub
    Public Property ConnectionString As String
End Class
End Namespace

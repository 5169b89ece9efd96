' Carries everything needed to send one email over SMTP: server, port, credentials and SSL flag,
' sender and display name, subject and body with HTML and priority flags, and string collections
' of receivers and attachment paths.
Namespace EntityObjects
    Public Class CLS_EmailSenderInfo
        Property SmtpServer As String
        Property SmtpPort As Integer
        Property SmtpLogin As String
        Property SmtpPassword As String
        Property ReceiverList As System.Collections.Specialized.StringCollection
        Property Sender As String
        Property DisplayName As String
        Property Subject As String
        Property Body As String
        Property HighPriority As Boolean
        Property UseHtml As Boolean
        Property AttachmentList As System.Collections.Specialized.StringCollection
        Property EnableSSL As Boolean
    End Class
End Namespace

Imports System.Net
Imports System.Net.Mail
Imports System.Text

Namespace BusinessLayer
''' <summary>
''' Stateless helpers: every member is Shared. Each send builds its own SmtpClient through NewClient
''' and disposes it after that single message.
''' </summary>
Public Class CLS_Email

    ''' <summary>
    ''' True for a single plain address such as "ana@example.com": it must parse as a mail
    ''' address, carry no display name and have a dot in the domain.
    ''' </summary>
    Public Shared Function IsValidEmailAddress(ByVal Address As String) As Boolean
        If String.IsNullOrWhiteSpace(Address) Then Return False
        Try
            ' MailAddress throws FormatException on text it cannot parse. Blank input never
            ' reaches it because of the check above.
            Dim parsed As New MailAddress(Address.Trim())
            If Not parsed.Address.Equals(Address.Trim(), StringComparison.OrdinalIgnoreCase) Then Return False
            Dim domain As String = parsed.Host
            ' The parsed host must contain an inner dot: "ana@localhost" fails, and so does a host
            ' that begins or ends with a dot.
            Return domain.Contains(".") AndAlso Not domain.StartsWith(".") AndAlso Not domain.EndsWith(".")
        Catch ex As FormatException
            Return False
        End Try
    End Function

    Private Shared Function NewClient(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String, ByVal EnableSSL As Boolean) As SmtpClient
        Dim client As New SmtpClient(SmtpServer, SmtpPort)
        client.EnableSsl = EnableSSL
        ' Credentials are set only when a login is given; with an empty login the client keeps its
        ' default credentials.
        If Not String.IsNullOrEmpty(SmtpLogin) Then client.Credentials = New NetworkCredential(SmtpLogin, SmtpPassword)
        Return client
    End Function

    ''' <summary>
    ''' Sends one message to every address in Receivers; blank entries are skipped.
    ''' </summary>
    Public Shared Sub SendEmailMessage(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String,
                                       ByVal Sender As String, ByVal DisplayName As String, ByVal Receivers As IEnumerable(Of String), ByVal Subject As String, ByVal Body As String,
                                       Optional ByVal HighPriority As Boolean = False, Optional ByVal UseHtml As Boolean = False,
                                       Optional ByVal Attachments As IEnumerable(Of String) = Nothing, Optional ByVal EnableSSL As Boolean = False)
        Using message As New MailMessage
            message.From = New MailAddress(Sender, DisplayName)
            ' Receivers must not be Nothing, because it is enumerated without a check. If every
            ' entry is blank, To stays empty and SmtpClient.Send throws InvalidOperationException.
            For Each receiver In Receivers
                If Not String.IsNullOrWhiteSpace(receiver) Then message.To.Add(receiver.Trim())
            Next
            message.Subject = Subject
            message.Body = Body
            message.IsBodyHtml = UseHtml
            message.Priority = If(HighPriority, MailPriority.High, MailPriority.Normal)
            If Attachments IsNot Nothing Then
                For Each file In Attachments
                    ' Each Attachment opens its file by path. Disposing the message at the end of
                    ' the Using also disposes the attachments and releases the files.
                    If Not String.IsNullOrWhiteSpace(file) Then message.Attachments.Add(New Attachment(file))
                Next
            End If
            Using client = NewClient(SmtpServer, SmtpPort, SmtpLogin, SmtpPassword, EnableSSL)
                client.Send(message)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Notifies a scheduled appointment: the message text as the body and the appointment as an
    ''' iCalendar event (UID ScheduleCode, from InitialDate to FinalDate at Location).
    ''' </summary>
    Public Shared Sub SendNotificationEmail(ByVal SmtpServer As String, ByVal SmtpPort As Integer, ByVal SmtpLogin As String, ByVal SmtpPassword As String, ByVal EnableSSL As Boolean,
                                            ByVal Sender As String, ByVal Receiver As String, ByVal ScheduleCode As String, ByVal Subject As String, ByVal Message As String,
                                            ByVal InitialDate As Date, ByVal FinalDate As Date, ByVal Location As String)
        Using mail As New MailMessage(Sender, Receiver)
            mail.Subject = Subject
            mail.Body = Message
            Dim calendar As New StringBuilder
            calendar.AppendLine("BEGIN:VCALENDAR")
            calendar.AppendLine("VERSION:2.0")
            calendar.AppendLine("PRODID:-//LORVAVEX//EVRERA//ES")
            calendar.AppendLine("METHOD:REQUEST")
            calendar.AppendLine("BEGIN:VEVENT")
            calendar.AppendLine("UID:" & ScheduleCode)
            calendar.AppendLine("DTSTAMP:" & Date.UtcNow.ToString("yyyyMMdd'T'HHmmss'Z'"))
            ' ToUniversalTime treats a Local or Unspecified date as machine-local time. On a UTC-5
            ' machine a 09:30 start is written as T143000Z.
            calendar.AppendLine("DTSTART:" & InitialDate.ToUniversalTime().ToString("yyyyMMdd'T'HHmmss'Z'"))
            calendar.AppendLine("DTEND:" & FinalDate.ToUniversalTime().ToString("yyyyMMdd'T'HHmmss'Z'"))
            calendar.AppendLine("SUMMARY:" & Subject)
            calendar.AppendLine("LOCATION:" & Location)
            ' Line breaks in the text become a literal backslash-n, so the description stays on a
            ' single iCalendar line. A null Message is written as an empty description.
            calendar.AppendLine("DESCRIPTION:" & If(Message, String.Empty).Replace(Environment.NewLine, "\n"))
            calendar.AppendLine("END:VEVENT")
            calendar.AppendLine("END:VCALENDAR")
            Dim contentType As New System.Net.Mime.ContentType("text/calendar")
            ' The method parameter repeats the METHOD:REQUEST line of the calendar body, so the
            ' part is sent as an invitation request rather than as a plain calendar file.
            contentType.Parameters.Add("method", "REQUEST")
            mail.AlternateViews.Add(AlternateView.CreateAlternateViewFromString(calendar.ToString(), contentType))
            Using client = NewClient(SmtpServer, SmtpPort, SmtpLogin, SmtpPassword, EnableSSL)
                client.Send(mail)
            End Using
        End Using
    End Sub

End Class
End Namespace

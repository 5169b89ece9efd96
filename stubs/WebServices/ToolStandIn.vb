' Stand-in, not the real service: 004's MinetraToolService. SendEmail sends nothing; it writes the
' mail it was asked to send, as a text file, to its folder (the SMTP password is left out).
Public Class ToolStandIn
    Inherits SoapService

    Private ReadOnly folder As String

    Public Sub New(ByVal folder As String)
        Me.folder = folder
        Directory.CreateDirectory(folder)
    End Sub

    Public Overrides Function Answer(ByVal operation As String, ByVal request As XElement) As XElement
        If operation <> "SendEmail" Then Throw Unknown(operation)
        Dim target As String = Param(request, "TargetAddress")
        If String.IsNullOrWhiteSpace(target) Then Throw New ArgumentException("No target address")
        Dim mail As New Text.StringBuilder()
        mail.AppendFormat("From: {0} <{1}>", Param(request, "DisplayName"), Param(request, "EmailSender")).AppendLine()
        mail.AppendFormat("To: {0}", target).AppendLine()
        mail.AppendFormat("Subject: {0}", Param(request, "Subject")).AppendLine()
        mail.AppendFormat("X-Smtp: {0}:{1} as {2}", Param(request, "SmtpServer"), Param(request, "SmtpPort"), Param(request, "SmtpLogin")).AppendLine()
        mail.AppendLine().Append(Param(request, "Body"))
        File.WriteAllText(Path.Combine(folder, String.Format("{0:yyyyMMddHHmmssfff}-{1}.eml", DateTime.Now, Guid.NewGuid().ToString("N").Substring(0, 8))), mail.ToString())
        Return New XElement(request.Name.Namespace + "SendEmailResponse")
    End Function
End Class

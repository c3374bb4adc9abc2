' Copies the fields of the two holder classes into a framework message and SMTP client, sends
' once, then disposes both.
Imports System.Net.Mail

Friend Class ClassMail
    Friend Class SmtpMailMessage
        Public [To], From, Subject, Body, BodyHtml As String
        Public AttachmentPath As String
    End Class
    Friend Class SmtpMailServer
        Public Host As String
        Public Port As Integer
        Public Usr, Pwd As String
        Public Ssl As Boolean
    End Class
    Public Shared Sub SendMail(ByVal mail As SmtpMailMessage, ByVal server As SmtpMailServer)
        Dim MM As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage(mail.From, mail.To)
        Dim SmtpMail As SmtpClient = Nothing
        Try
            MM.Subject = mail.Subject : MM.Body = mail.Body : Dim Att As System.Net.Mail.Attachment
            ' The file at AttachmentPath is always attached, typed as a generic binary stream.
            Att = New System.Net.Mail.Attachment(mail.AttachmentPath, "application/octet-stream")
            MM.Attachments.Add(Att)
            SmtpMail = New SmtpClient(server.Host)
            SmtpMail.Port = server.Port
            SmtpMail.EnableSsl = server.Ssl
            ' Credentials are set only when the user or password is non-empty; both must be
            ' non-Nothing because their lengths are read.
            If server.Usr.Length + server.Pwd.Length > 0 Then SmtpMail.Credentials = New System.Net.NetworkCredential(server.Usr, server.Pwd)
            SmtpMail.Send(MM)
        Finally
            ' SmtpMail is still Nothing if an exception came before it was created; disposing MM
            ' also disposes its attachment.
            If SmtpMail IsNot Nothing Then SmtpMail.Dispose()
            MM.Dispose()
        End Try
    End Sub
End Class

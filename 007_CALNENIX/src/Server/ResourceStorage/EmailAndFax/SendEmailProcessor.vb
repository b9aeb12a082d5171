' Builds one MailMessage from the request's sender, reply-to, recipient lists, subject, body and
' attachments, then hands it to an SmtpClient for a single synchronous send. Configuration errors,
' malformed addresses and an unreadable port are all raised inside the Try, so every failure ends
' in the response and callers must check Success rather than catch. AddAll is the shared filter
' for the To, Cc and Bcc lists.
Imports System.Net.Mail
Imports CALNENIX.Server.BusinessMessages.EmailAndFax

Namespace Server.ResourceStorage.EmailAndFax
  ''' <summary>
  ''' Sends a SendEmailRequest through the SMTP server the settings EmailAndFax.SmtpServer.Host and
  ''' EmailAndFax.SmtpServer.Port name (port 25 when none), e.g.
  ''' &lt;EmailAndFax&gt;&lt;SmtpServer Host="localhost" Port="2525"/&gt;&lt;/EmailAndFax&gt;.
  ''' Empty addresses are left out; an inline attachment gets its file name as content id, so the
  ''' HTML body's cid:name finds it. A failed send answers Success False with the reason.
  ''' </summary>
  Public Class SendEmailProcessor
    Implements Messaging.ISynchronousMessageProcessor

    Public Function ProcessSync(message As Messaging.IMessage) As Messaging.IMessage Implements Messaging.ISynchronousMessageProcessor.ProcessSync
      Dim request As SendEmailRequest = CType(message, SendEmailRequest)
      Dim response As New SendEmailResponse
      Dim host As String = Configuration.Manager.Instance.GetValue("EmailAndFax.SmtpServer.Host")
      Dim port As String = Configuration.Manager.Instance.GetValue("EmailAndFax.SmtpServer.Port")
      Try
        ' Thrown inside the Try, so a missing host also reaches the caller as Success False with
        ' this text.
        If String.IsNullOrEmpty(host) Then Throw New InvalidOperationException("No SMTP server is configured (EmailAndFax.SmtpServer.Host).")
        Using mail As New MailMessage()
          ' The From address is required; an empty or malformed one makes MailAddress throw, and
          ' the reason lands in Message.
          mail.From = New MailAddress(request.From.Address, request.From.DisplayName)
          If Not String.IsNullOrWhiteSpace(request.ReplyTo.Address) Then mail.ReplyToList.Add(New MailAddress(request.ReplyTo.Address, request.ReplyTo.DisplayName))
          AddAll(mail.To, request.To)
          AddAll(mail.CC, request.Cc)
          AddAll(mail.Bcc, request.Bcc)
          mail.Subject = request.Subject
          mail.Body = request.Body
          mail.IsBodyHtml = request.IsBodyHtml
          For Each file As EmailAttachment In request.Attachments
            ' Backslashes become slashes first, so C:\docs\logo.png yields logo.png on any
            ' platform; that bare name is both the attachment name and, for inline files, the
            ' content id.
            Dim name As String = IO.Path.GetFileName(file.FileName.Replace("\"c, "/"c))
            ' Null content gives an empty attachment instead of failing.
            Dim attachment As New Attachment(New IO.MemoryStream(If(file.Content, New Byte() {})), name)
            If file.IsInline Then
              attachment.ContentId = name
              attachment.ContentDisposition.Inline = True
            End If
            mail.Attachments.Add(attachment)
          Next
          ' An empty Port setting means 25; a non-numeric one makes CInt throw, which is reported
          ' as a failed send.
          Using client As New SmtpClient(host, If(String.IsNullOrEmpty(port), 25, CInt(port)))
            client.Send(mail)
          End Using
        End Using
        response.Success = True
      Catch ex As Exception
        response.Success = False
        response.Message = ex.Message
      End Try
      Return response
    End Function

    ''' <summary>
    ''' Blank addresses are skipped and the rest are trimmed; display names pass through unchanged.
    ''' </summary>
    Private Shared Sub AddAll(target As MailAddressCollection, addresses As List(Of EmailAddress))
      For Each address As EmailAddress In addresses
        If Not String.IsNullOrWhiteSpace(address.Address) Then target.Add(New MailAddress(address.Address.Trim(), address.DisplayName))
      Next
    End Sub
  End Class
End Namespace

' Stand-in for the SMTP server (not a vendor API): one message the SMTP stand-in accepted.
Namespace CALNENIX.Stubs
  Public Class ReceivedMail
    ''' <summary>The envelope sender (MAIL FROM).</summary>
    Public Property From As String
    ''' <summary>The envelope recipients (RCPT TO), To, Cc and Bcc alike.</summary>
    Public ReadOnly Property Recipients As New List(Of String)
    ''' <summary>The message as sent after DATA: headers, blank line, body (MIME as the client wrote it).</summary>
    Public Property Data As String
  End Class
End Namespace

Namespace Server.BusinessMessages.EmailAndFax
  ''' <summary>
  ''' Asks the server to send an email.
  ''' </summary>
  <Serializable()>
  Public Class SendEmailRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public ReadOnly Property From As New EmailAddress
    Public ReadOnly Property ReplyTo As New EmailAddress
    Public ReadOnly Property [To] As New List(Of EmailAddress)
    Public ReadOnly Property Cc As New List(Of EmailAddress)
    Public ReadOnly Property Bcc As New List(Of EmailAddress)
    Public ReadOnly Property Attachments As New List(Of EmailAttachment)
    Public Property Subject As String
    Public Property Body As String
    Public Property IsBodyHtml As Boolean
    ''' <summary>The customer activity the email is recorded under.</summary>
    Public Property ActivityId As Long

    ''' <summary>True when the email has a sender and at least one recipient.</summary>
    Public Function Validate() As Boolean
      Return Not String.IsNullOrEmpty(From.Address) AndAlso [To].Count + Cc.Count + Bcc.Count > 0
    End Function
  End Class
End Namespace

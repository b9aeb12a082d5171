Namespace Server.BusinessMessages.EmailAndFax
  ''' <summary>
  ''' Whether the email was sent; Message tells why not.
  ''' </summary>
  <Serializable()>
  Public Class SendEmailResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Success As Boolean
    Public Property Message As String
  End Class
End Namespace

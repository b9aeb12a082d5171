' Answers a password change, adding no fields to the access-token message.
Namespace Server.BusinessMessages.SecurityManagement
  <Serializable()>
  Public Class ChangePasswordResponse
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace

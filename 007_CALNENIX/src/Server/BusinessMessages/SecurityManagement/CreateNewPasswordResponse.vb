' Answers the setting of a new password, adding no fields of its own.
Namespace Server.BusinessMessages.SecurityManagement
  <Serializable()>
  Public Class CreateNewPasswordResponse
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace

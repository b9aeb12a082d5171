Namespace Server.BusinessMessages.SecurityManagement
  ''' <summary>
  ''' Opens a password change: the server answers with a key to encrypt the new password with.
  ''' </summary>
  <Serializable()>
  Public Class InitiatePasswordChangeRequest
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace

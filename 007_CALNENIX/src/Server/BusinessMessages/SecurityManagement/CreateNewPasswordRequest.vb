Namespace Server.BusinessMessages.SecurityManagement
  ''' <summary>
  ''' Sets a login's password: its database hashsum, encrypted with the key KeyID. LoginUser is
  ''' the user who makes the change.
  ''' </summary>
  <Serializable()>
  Public Class CreateNewPasswordRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property KeyID As String
    Public Property Login As String
    Public Property LoginUser As String
    Public Property NewPasswordHashsumEncrypted As Byte()
  End Class
End Namespace

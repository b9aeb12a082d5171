Imports System.Security.Cryptography

Namespace Server.BusinessMessages.SecurityManagement
  ''' <summary>
  ''' The public RSA key (identified by KeyID) for the new password's hashsum, and the salt for
  ''' the network hashsum of the previous password.
  ''' </summary>
  <Serializable()>
  Public Class InitiatePasswordChangeResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property KeyID As String
    Public Property RSAParameters As RSAParameters
    Public Property SaltForPreviousPassword As Byte()
  End Class
End Namespace

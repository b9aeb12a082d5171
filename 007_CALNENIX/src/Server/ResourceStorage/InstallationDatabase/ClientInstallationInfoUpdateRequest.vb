Namespace Server.ResourceStorage.InstallationDatabase
  ''' <summary>
  ''' Adds ("ADD") or removes ("DELETE") a login in the installation of the sender's seat.
  ''' </summary>
  <Serializable()>
  Public Class ClientInstallationInfoUpdateRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property UserId As String
    Public Property AccountExpirationDate As DateTime
    Public Property Operation As String
  End Class
End Namespace

' Empty acknowledgement; ClientInstallationInfoUpdateProcessor signals failures by throwing, not
' through this message.
Namespace Server.ResourceStorage.InstallationDatabase
  <Serializable()>
  Public Class ClientInstallationInfoUpdateResponse
    Inherits Messaging.Authentication.MessageWithAccessToken
  End Class
End Namespace

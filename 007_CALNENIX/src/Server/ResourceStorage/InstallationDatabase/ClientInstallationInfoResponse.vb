' Carries the single-row installation table that ClientInstallationInfoProcessor fills from the
' configuration.
Namespace Server.ResourceStorage.InstallationDatabase
  <Serializable()>
  Public Class ClientInstallationInfoResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property InstallationInfo As Client.Implementation.Views.DataSet_Installation
  End Class
End Namespace

' Carries the published-screen list as a data set, hashsums included when requested.
Namespace Server.BusinessMessages.PublishingServices
  <Serializable()>
  Public Class ScreenInformationResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property ScreenInfo As DataSet
  End Class
End Namespace

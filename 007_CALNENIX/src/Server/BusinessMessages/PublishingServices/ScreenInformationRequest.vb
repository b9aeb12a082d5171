Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' Lists the published screens of a configuration layer, optionally with their hashsums.
  ''' </summary>
  <Serializable()>
  Public Class ScreenInformationRequest
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property ScreenType As Enumerations.Configuration.ConfigurationLayerType
    Public Property IncludeHashsum As Boolean
    Public Property PublishingSource As PublishingSourceType
  End Class
End Namespace

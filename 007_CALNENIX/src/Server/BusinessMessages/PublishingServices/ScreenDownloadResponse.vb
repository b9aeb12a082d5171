Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' The parts of a published screen; a part the server does not hold is Nothing.
  ''' </summary>
  <Serializable()>
  Public Class ScreenDownloadResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property ScreenDefinition As Byte()
    Public Property TaskDefinition As Byte()
    Public Property CssDefinition As Byte()
    Public Property WorkflowRuleApp As Byte()
  End Class
End Namespace

Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' Where published screens come from; Screen (the default) is the desktop screens.
  ''' </summary>
  Public Enum PublishingSourceType
    Screen
    WebScreen
    WebDll
    UserGeneratedDll
  End Enum
End Namespace

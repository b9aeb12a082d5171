Namespace Server.BusinessMessages.PublishingServices
  ''' <summary>
  ''' The kind of screen file uploaded; the name is the file's extension.
  ''' </summary>
  Public Enum ScreenFileType
    XML
    TASKS
    CSS
    dll
    RULEAPP
  End Enum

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

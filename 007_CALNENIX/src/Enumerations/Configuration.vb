Namespace Enumerations.Configuration
  ''' <summary>
  ''' Configuration layer a setting is read from.
  ''' </summary>
  Public Enum SettingsPropertyTypeEnum
    [Default] = 0
    Application = 1
    ApplicationLevel = Application
    Client = 2
  End Enum

  ''' <summary>
  ''' Layer of configuration or screen definitions.
  ''' </summary>
  Public Enum ConfigurationLayerType
    Application
    Client
  End Enum

  ''' <summary>
  ''' Kind of store a configuration source reads from.
  ''' </summary>
  Public Enum ConfigurationSourceType
    FileSystem
  End Enum

  ''' <summary>
  ''' Part of a screen definition; the member name is the file extension.
  ''' </summary>
  Public Enum ScreenFileType
    XML
    TASKS
    CSS
    Ruleapp
    dll
  End Enum
End Namespace

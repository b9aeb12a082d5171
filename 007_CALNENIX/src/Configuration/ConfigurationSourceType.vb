Namespace Configuration
  ''' <summary>
  ''' Where a configuration source reads from.
  ''' </summary>
  Public Enum ConfigurationSourceType
    ''' <summary>The XML files (*.xml) of a folder.</summary>
    FileSystem
  End Enum
End Namespace

Namespace ApplicationSettings
  ''' <summary>
  ''' Holds the process-wide application settings; set at start by a settings setup strategy.
  ''' </summary>
  Public Class GlobalConfigurationSettingsContainer
    Public Shared Property ConfigurationSettings As ConfigurationSettings
  End Class
End Namespace

Namespace Configuration.ApplicationSettingsProxy
  ''' <summary>
  ''' Makes the configuration Manager the source of the global application settings.
  ''' </summary>
  Public Class CALNENIXConfigurationSettingsSetupStrategy
    Implements ExecutionEnvironment.IEnvironmentSetupStrategy

    Public Sub SetUp() Implements ExecutionEnvironment.IEnvironmentSetupStrategy.SetUp
      ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings = New ApplicationSettings.ConfigurationSettings(Manager.Instance)
    End Sub
  End Class
End Namespace

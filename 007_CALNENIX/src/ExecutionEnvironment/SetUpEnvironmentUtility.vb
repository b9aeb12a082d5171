Imports System.Reflection
Imports System.Xml

Namespace ExecutionEnvironment
  ''' <summary>
  ''' Runs the environment setup strategies the configuration lists in its ExecutionEnvironment
  ''' section: each SetupStrategy element names an assembly (Path) and a class (Name).
  ''' </summary>
  Public NotInheritable Class SetUpEnvironmentUtility
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Loads each listed assembly through the secure assembly loading strategy, creates the class
    ''' and calls its SetUp, in the order listed.
    ''' </summary>
    Public Shared Sub SetUp()
      Dim section As XmlNode = ApplicationSettings.GlobalConfigurationSettingsContainer.ConfigurationSettings.GetSection("ExecutionEnvironment")
      If section Is Nothing Then Return
      For Each element As XmlElement In section.SelectNodes("./SetupStrategy")
        Dim loaded As [Assembly] = Security.SecureAssemblyLoadingUtility.LoadAssembly(element.GetAttribute("Path"))
        Dim strategyType As Type = loaded.GetType(element.GetAttribute("Name"), True)
        CType(Activator.CreateInstance(strategyType), IEnvironmentSetupStrategy).SetUp()
      Next
    End Sub
  End Class
End Namespace

Imports CALNENIX.Messaging.Dispatching

Namespace Server.ResourceStorage
  ''' <summary>
  ''' Registers the in-process resource storage processors: installation info and its updates,
  ''' user options and ping.
  ''' </summary>
  Public Class SetupStrategy
    Implements ExecutionEnvironment.IEnvironmentSetupStrategy

    Public Sub SetUp() Implements ExecutionEnvironment.IEnvironmentSetupStrategy.SetUp
      With DictionaryBasedMessageDispatchingStrategy.Instance
        .Associate(New InstallationDatabase.ClientInstallationInfoProcessor(), GetType(InstallationDatabase.ClientInstallationInfoRequest).FullName)
        .Associate(New InstallationDatabase.ClientInstallationInfoUpdateProcessor(), GetType(InstallationDatabase.ClientInstallationInfoUpdateRequest).FullName)
        .Associate(New Authentication.UserOptionsProcessor(), GetType(Authentication.UserOptionsRequest).FullName)
        .Associate(New Ping.PingProcessor(), GetType(Ping.PingRequestResponse).FullName)
      End With
    End Sub
  End Class
End Namespace

Namespace ExecutionEnvironment
  ''' <summary>
  ''' Prepares a part of the environment at start, e.g. registers message processors.
  ''' </summary>
  Public Interface IEnvironmentSetupStrategy
    Sub SetUp()
  End Interface
End Namespace

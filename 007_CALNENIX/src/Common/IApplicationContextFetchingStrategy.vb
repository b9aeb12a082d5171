Partial Public Module Common

  ''' <summary>
  ''' Supplies the application context of the current session.
  ''' </summary>
  Public Interface IApplicationContextFetchingStrategy
    Function GetApplicationContext() As ApplicationContext
  End Interface

End Module

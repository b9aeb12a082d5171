Namespace Exceptions

  ''' <summary>
  ''' How grave a CalnenixException is, from a warning up to a fatal error.
  ''' </summary>
  <Serializable()>
  Public Enum CALNENIXExceptionSeverityLevel
    Warning
    ApplicationError
    [Error]
    KeyInstruction
    Major
    High
    Severe
    CalnenixErrorSystemLevel
    CONFIGURATION_PROBLEM_SEVERITY
    Critical
    Fatal
    FatalError
  End Enum

End Namespace

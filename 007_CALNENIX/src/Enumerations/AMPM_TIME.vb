Namespace Enumerations
  ''' <summary>
  ''' Half of the day of a time value.
  ''' </summary>
  Public Enum AMPM_TIME
    AM
    PM
  End Enum
End Namespace

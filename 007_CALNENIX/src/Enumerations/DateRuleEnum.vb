Namespace Enumerations
  ''' <summary>
  ''' Dates a date property allows; its name is shown in DateRuleException's message.
  ''' </summary>
  Public Enum DateRuleEnum
    Any
    Past
    Future
  End Enum
End Namespace

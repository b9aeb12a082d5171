Namespace Enumerations
  ''' <summary>
  ''' Issue interval codes returned by SubscriptionIssues.GetIssueInterval.
  ''' </summary>
  Public Enum SubscriptionFrequencyTimeUnitsCode
    day = 25
  End Enum
End Namespace

Namespace Enumerations.CommitteeInfo
  ''' <summary>
  ''' Status of a committee nomination.
  ''' </summary>
  Public Enum CommitteeNominationStatus
    None
  End Enum
End Namespace

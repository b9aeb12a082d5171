Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB670SkippedRecords classes implement.
  ''' </summary>
  Public Interface ISUB670SkippedRecords
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

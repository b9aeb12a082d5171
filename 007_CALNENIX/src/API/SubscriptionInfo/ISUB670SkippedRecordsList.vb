Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB670SkippedRecordsList classes implement.
  ''' </summary>
  Public Interface ISUB670SkippedRecordsList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB670ProcessedRecordsList classes implement.
  ''' </summary>
  Public Interface ISUB670ProcessedRecordsList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SUB670RecordsToProcessList classes implement.
  ''' </summary>
  Public Interface ISUB670RecordsToProcessList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

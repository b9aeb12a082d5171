Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionIssueFulfillment classes implement.
  ''' </summary>
  Public Interface ISubscriptionIssueFulfillment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNoFromOrderEntry() As String
  End Interface
End Namespace

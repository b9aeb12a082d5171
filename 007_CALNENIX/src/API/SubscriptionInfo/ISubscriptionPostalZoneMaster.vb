Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionPostalZoneMaster classes implement.
  ''' </summary>
  Public Interface ISubscriptionPostalZoneMaster
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

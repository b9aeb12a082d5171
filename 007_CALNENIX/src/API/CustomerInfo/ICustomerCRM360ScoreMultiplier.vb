Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCRM360ScoreMultiplier classes implement.
  ''' </summary>
  Public Interface ICustomerCRM360ScoreMultiplier
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

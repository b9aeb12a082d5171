Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSubscriptionInfoView classes implement.
  ''' </summary>
  Public Interface ICustomerSubscriptionInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

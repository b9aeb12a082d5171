Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditCardProfiles classes implement.
  ''' </summary>
  Public Interface ICustomerCreditCardProfiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

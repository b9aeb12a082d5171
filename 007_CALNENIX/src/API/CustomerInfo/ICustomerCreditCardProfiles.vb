Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCreditCardProfiles classes implement.
  ''' </summary>
  Public Interface ICustomerCreditCardProfiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholds classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

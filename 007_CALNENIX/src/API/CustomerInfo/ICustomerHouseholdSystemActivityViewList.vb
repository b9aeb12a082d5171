Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdSystemActivityViewList classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdSystemActivityViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerHouseholdMembers classes implement.
  ''' </summary>
  Public Interface ICustomerHouseholdMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

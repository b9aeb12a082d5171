Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRolesHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerRolesHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

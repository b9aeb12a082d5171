Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerDuplicateCustomerGroups classes implement.
  ''' </summary>
  Public Interface ICustomerDuplicateCustomerGroups
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressStructures classes implement.
  ''' </summary>
  Public Interface ICustomerAddressStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

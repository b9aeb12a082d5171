Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressStructures classes implement.
  ''' </summary>
  Public Interface ICustomerAddressStructures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CustomerInfo.ICustomerAddressStructure
  End Interface
End Namespace

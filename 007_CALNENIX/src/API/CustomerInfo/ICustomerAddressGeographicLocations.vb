Namespace API.CustomerInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface ICustomerAddressGeographicLocations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface ICustomerAddressGeographicLocation
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

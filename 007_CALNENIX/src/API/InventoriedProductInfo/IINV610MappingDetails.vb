Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' Named by the business objects' signatures; no class implements it yet.
  ''' </summary>
  Public Interface IINV610MappingDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

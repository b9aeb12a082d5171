Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610MappingDetails classes implement.
  ''' </summary>
  Public Interface IINV610MappingDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryProductDetails classes implement.
  ''' </summary>
  Public Interface IInventoryProductDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

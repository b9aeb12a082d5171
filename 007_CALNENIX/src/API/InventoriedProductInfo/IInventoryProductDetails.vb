Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryProductDetails classes implement.
  ''' </summary>
  Public Interface IInventoryProductDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetail
  End Interface
End Namespace

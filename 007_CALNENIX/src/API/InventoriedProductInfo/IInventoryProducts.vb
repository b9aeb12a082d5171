' Declares the typed collection of IInventoryProduct records. Fill loads it from a single Long
' ProductId.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryProducts classes implement.
  ''' </summary>
  Public Interface IInventoryProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IInventoryProduct
    Overloads Sub Fill(ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.InventoriedProductInfo.IInventoryProduct
    Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IInventoryProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryProduct)
    ''' <summary>
    ''' ResetTransactions is the one member beyond the item, fill, add and remove set, and it takes
    ''' no arguments.
    ''' </summary>
    Sub ResetTransactions()
  End Interface
End Namespace

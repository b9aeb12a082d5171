' Declares the typed collection of IInventoryTransaction records. Fill loads it from one Long
' InventoryTransactionNumber.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryTransactions classes implement.
  ''' </summary>
  Public Interface IInventoryTransactions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item returns IInventoryTransaction by index without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IInventoryTransaction
    Overloads Sub Fill(ByVal InventoryTransactionNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryTransaction) As Integer
    Overloads Function AddNew() As CALNENIX.API.InventoriedProductInfo.IInventoryTransaction
    Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IInventoryTransaction
    Overloads Sub Remove(ByVal Item As CALNENIX.API.InventoriedProductInfo.IInventoryTransaction)
  End Interface
End Namespace

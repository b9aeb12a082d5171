' Declares the inventory record of one product. It holds settings such as cost method, average
' unit cost, reorder level and vendor, read-only totals and projected costs, and Details and
' Transactions collections. ReceiveInventory, AdjustInventory and TransferInventory each take a
' warehouse and bin and return a Boolean. ValidateInventory takes AdjustInventory's warehouse,
' bin, quantity and adjustment type but no date. The Get methods return current quantity, average
' cost, total value and extended cost.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryProduct classes implement.
  ''' </summary>
  Public Interface IInventoryProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property ISBN() As String
    Property InventoriedFlag() As Boolean
    Property AllowBackordersFlag() As Boolean
    Property UnitWeight() As Decimal
    Property CostMethodCode() As CALNENIX.API.Core.ICode
    Property CostMethodCodeString() As String
    Property AverageUnitCost() As Decimal
    Property CostDate() As Date
    Property ReorderLevel() As Long
    Property ReorderQuantity() As Long
    ''' <summary>
    ''' The vendor is a master String plus a sub Integer. IsVendorValidForTransaction and
    ''' ReceiveInventory take the same pair.
    ''' </summary>
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property NextInventoryReceiptDate() As Date
    ReadOnly Property Details() As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property Transactions() As CALNENIX.API.InventoriedProductInfo.IInventoryTransactions
    ReadOnly Property VendorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' These totals have no setters here, so on this interface stock changes through the Receive,
    ''' Adjust and Transfer methods. IInventoryProductDetail, however, exposes settable per-location
    ''' quantities.
    ''' </summary>
    ReadOnly Property IsValidForTransaction() As Boolean
    ReadOnly Property TotalBackorderedQuantity() As Long
    ReadOnly Property TotalOnBooksQuantity() As Long
    ReadOnly Property TotalOnShelfQuantity() As Long
    ReadOnly Property TotalCommittedQtyWithNoPackingSlip() As Long
    ReadOnly Property TotalCommittedQtyWithPackingSlip() As Long
    ReadOnly Property TotalAvailableQuantity() As Long
    ReadOnly Property TotalAvailableQuantityExceptPOS() As Long
    ReadOnly Property TotalBackorderedQuantityExceptPOS() As Long
    ReadOnly Property POSQuantity() As Long
    ReadOnly Property POSBackorderedQuantity() As Long
    ReadOnly Property TotalInventoryValue() As Decimal
    ''' <summary>
    ''' NewAverageCost, NewTotalInventoryQuantity and NewTotalInventoryValue are read-only, whereas
    ''' GetNewAverageCost takes its quantities and cost as arguments.
    ''' </summary>
    ReadOnly Property NewAverageCost() As Decimal
    ReadOnly Property NewTotalInventoryQuantity() As Long
    ReadOnly Property NewTotalInventoryValue() As Decimal
    Property CogsAccount() As CALNENIX.API.Core.ICode
    Property CogsAccountString() As String
    Property InventoryAccount() As CALNENIX.API.Core.ICode
    Property InventoryAccountString() As String
    ReadOnly Property TotalCommittedQty() As Long
    ReadOnly Property AdjustmentCodeList() As CALNENIX.API.Core.ICodeList
    Property AverageUnitCostExtended() As Decimal
    ReadOnly Property TotalInventoryValueOnBooks() As Decimal
    ''' <summary>
    ''' LimitedQuantityThreshold is Integer while the totals are Long, so comparing a threshold with
    ''' a total widens it to Long.
    ''' </summary>
    Property LimitedQuantityThreshold() As Integer
    Property WebDisplayOutOfStockFlag() As Boolean
    Property PreorderAvailableDate() As Date
    ReadOnly Property IsPreOrder() As Boolean
    ''' <summary>
    ''' The optional defaults, 0D for costs, Nothing for Strings and 0 for the sub-customer, are
    ''' compiled into each caller, so changing one here requires the calling code to be rebuilt.
    ''' When both UnitCost and TotalCost are omitted, both arrive as zero.
    ''' </summary>
    Function ReceiveInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal ReceiptDate As Date, ByVal Quantity As Long, Optional ByVal UnitCost As Decimal = 0D, Optional ByVal TotalCost As Decimal = 0D, Optional ByVal VendorMastCustID As String = Nothing, Optional ByVal VendorSubCustID As Integer = 0, Optional ByVal ShippedBy As String = Nothing, Optional ByVal PONumber As String = Nothing, Optional ByVal VendorReference As String = Nothing, Optional ByVal NewAverageCost As Decimal = 0D) As Boolean
    Function AdjustInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal AdjustmentDate As Date, ByVal Quantity As Long, ByVal AdjustmentType As String, Optional ByVal Comments As String = Nothing) As Boolean
    ''' <summary>
    ''' ValidateInventory takes the same warehouse, bin, quantity and adjustment type as
    ''' AdjustInventory, so the same values can be checked before an adjustment.
    ''' </summary>
    Function ValidateInventory(ByVal Warehouse As String, ByVal BinLocation As String, ByVal Quantity As Long, ByVal AdjustmentType As String) As Boolean
    ''' <summary>
    ''' The two TransferInventory overloads differ only by the trailing Comments String, and a
    ''' six-argument call binds to this one.
    ''' </summary>
    Overloads Function TransferInventory(ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, ByVal WarehouseTo As String, ByVal BinLocationTo As String, ByVal TransferDate As Date, ByVal Quantity As Long) As Boolean
    Overloads Function TransferInventory(ByVal WarehouseFrom As String, ByVal BinLocationFrom As String, ByVal WarehouseTo As String, ByVal BinLocationTo As String, ByVal TransferDate As Date, ByVal Quantity As Long, ByVal Comments As String) As Boolean
    Function GetCurrentTotalInventoryQuantity() As Long
    Function GetCurrentAverageCost() As Decimal
    ''' <summary>
    ''' GetNewAverageCost takes the current total and transaction quantities as Long and the new
    ''' unit cost as Decimal. Its optional NewAverageCost defaults to 0D, the same default
    ''' ReceiveInventory uses.
    ''' </summary>
    Function GetNewAverageCost(ByVal CurrentTotalQty As Long, ByVal TxnQty As Long, ByVal NewUnitCost As Decimal, Optional ByVal NewAverageCost As Decimal = 0D) As Decimal
    Function IsBinAssignedToAnotherProduct(ByVal Warehouse As String, ByVal BinLocation As String) As Boolean
    Function IsVendorValidForTransaction(ByVal VendorMasterCustId As String, ByVal VendorSubCustId As Integer) As Boolean
    Function GetCurrentTotalInventoryValue() As Decimal
    Function GetCurrentAverageUnitCostExtended() As Decimal
  End Interface
End Namespace

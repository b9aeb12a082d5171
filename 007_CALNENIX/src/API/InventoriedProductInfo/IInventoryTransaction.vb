' Declares one inventory transaction. It holds its number, product, date, and type and adjustment
' codes exposed as ICode and String, plus vendor and PO references, order and ship-via. It also
' carries quantity, unit and total cost, the average-cost and quantity figures around it,
' comments, and warehouse and bin. Read-only lookups give the warehouse, bin, vendor, product and
' order line.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryTransaction classes implement.
  ''' </summary>
  Public Interface IInventoryTransaction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property InventoryTransactionNumber() As Long
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property TransactionDate() As Date
    Property TransactionTypeCode() As CALNENIX.API.Core.ICode
    Property TransactionTypeCodeString() As String
    Property AdjustmentCode() As CALNENIX.API.Core.ICode
    Property AdjustmentCodeString() As String
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    Property VendorReferenceNumber() As String
    Property PONumber() As String
    Property OrderNumber() As String
    Property ShipViaCode() As CALNENIX.API.Core.ICode
    Property ShipViaCodeString() As String
    ''' <summary>
    ''' TransactionQuantity is a signed Long, so a negative quantity is representable.
    ''' </summary>
    Property TransactionQuantity() As Long
    Property UnitCost() As Decimal
    Property TotalCost() As Decimal
    ''' <summary>
    ''' CurrentAverageCost, CurrentTotalInventoryQuantity and NewAverageCost are settable, while
    ''' NewTotalInventoryQuantity at the end of the interface has only a getter.
    ''' </summary>
    Property CurrentAverageCost() As Decimal
    Property CurrentTotalInventoryQuantity() As Long
    Property NewAverageCost() As Decimal
    Property Comments() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' OrderLineNumber is Integer here but Decimal on IINV610Upload.
    ''' </summary>
    Property OrderLineNumber() As Integer
    Property BinLocation() As String
    Property WarehouseId() As String
    ReadOnly Property WarehouseInfo() As CALNENIX.API.ProductInfo.IProductWarehouse
    ReadOnly Property BinLocationInfo() As CALNENIX.API.ProductInfo.IProductWarehouseBin
    ReadOnly Property VendorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderLineInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property NewTotalInventoryQuantity() As Long
  End Interface
End Namespace

' Declares one warehouse and bin location of an inventoried product, ranked by PrioritySeq. It has
' settable on-books, on-shelf, committed, available, backordered and adjusted quantities,
' read-only TotalCommitted and NetAvailableQuantity, its own transactions, and lookups of bin,
' warehouse and organization unit.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the InventoryProductDetail classes implement.
  ''' </summary>
  Public Interface IInventoryProductDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property PrioritySeq() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OnBooksQuantity() As Long
    Property ShippedNumberInventoryQuantity() As Long
    Property OnShelfQuantity() As Long
    Property CommittedQtyWithPackingSlip() As Long
    Property CommittedQtyWithNoPackingSlip() As Long
    Property AvailableQuantity() As Long
    Property BackorderedQuantity() As Long
    Property AdjustedQuantity() As Long
    ''' <summary>
    ''' BackorderDate is a Date, a value type, so it cannot be Nothing even when nothing is
    ''' backordered.
    ''' </summary>
    Property BackorderDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Transactions() As CALNENIX.API.InventoriedProductInfo.IInventoryTransactions
    Property ActiveFlag() As Boolean
    Property WarehouseId() As String
    Property BinLocation() As String
    ReadOnly Property BinLocationInfo() As CALNENIX.API.ProductInfo.IProductWarehouseBin
    ReadOnly Property WarehouseInfo() As CALNENIX.API.ProductInfo.IProductWarehouse
    Property CanSkipUpdateCheck() As Boolean
    Property WarehouseList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' TotalCommitted and NetAvailableQuantity have getters only, unlike the committed and
    ''' available quantities above them.
    ''' </summary>
    ReadOnly Property TotalCommitted() As Long
    ReadOnly Property NetAvailableQuantity() As Long
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
    Property IncludeOnPackingSlipFlag() As Boolean
  End Interface
End Namespace

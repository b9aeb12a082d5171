' Describes a warehouse within an organization unit: name, description, postal and country codes,
' flags for point of sale, bin validation and active use, and its bins. It also exposes four order
' lists split by packing-slip, invoice and shipping stage, plus ship-via mapping data with calls
' to create or delete a mapping.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWarehouse classes implement.
  ''' </summary>
  Public Interface IProductWarehouse
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property WarehouseName() As String
    Property PostalCode() As String
    Property WarehouseDescription() As String
    Property PosFlag() As Boolean
    Property ValidateBinsFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' Read-only, so bins are added and removed through the returned IProductWarehouseBins rather
    ''' than by replacing it.
    ''' </summary>
    ReadOnly Property Bins() As CALNENIX.API.ProductInfo.IProductWarehouseBins
    Property WarehouseId() As String
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ''' <summary>
    ''' The four order properties share the IShippingMaintenanceOrders type and differ only by
    ''' stage, so code that handles one list can handle the others.
    ''' </summary>
    ReadOnly Property OrdersWithNoPackingSlip() As CALNENIX.API.Core.IShippingMaintenanceOrders
    ReadOnly Property OrdersWithPackingSlipButNotInvoiced() As CALNENIX.API.Core.IShippingMaintenanceOrders
    ReadOnly Property OrdersReadyForShipping() As CALNENIX.API.Core.IShippingMaintenanceOrders
    ReadOnly Property OrdersShipped() As CALNENIX.API.Core.IShippingMaintenanceOrders
    ReadOnly Property MappingMaster() As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster
    ReadOnly Property ShipViaMappings() As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings
    ''' <summary>
    ''' Both mapping calls take no arguments and return a Boolean, so what they act on comes from
    ''' the warehouse object's own state.
    ''' </summary>
    Function CreateNewMapping() As Boolean
    Function DeleteMapping() As Boolean
  End Interface
End Namespace

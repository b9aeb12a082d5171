' Declares the typed collection of IINV610ShipviaMapping rows, which Fill loads.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610ShipviaMappings classes implement.
  ''' </summary>
  Public Interface IINV610ShipviaMappings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The Default Shadows Item returns IINV610ShipviaMapping by index.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMapping
    ''' <summary>
    ''' Fill takes organization, organization unit, warehouse and vendor ship-via code. All four are
    ''' Strings, so the compiler does not catch arguments passed in the wrong order.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal WarehouseId As String, ByVal VendorShipViaCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMapping) As Integer
    Overloads Function AddNew() As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMapping
    Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMapping
    Overloads Sub Remove(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMapping)
  End Interface
End Namespace

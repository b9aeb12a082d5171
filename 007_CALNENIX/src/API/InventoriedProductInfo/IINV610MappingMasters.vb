' Declares the typed collection of IINV610MappingMaster headers. Fill loads it from organization,
' organization unit and warehouse.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610MappingMasters classes implement.
  ''' </summary>
  Public Interface IINV610MappingMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster
    ''' <summary>
    ''' These parameters omit ByVal, which Visual Basic assumes anyway, so they pass by value like
    ''' the other Fill methods.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, WarehouseId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster
    Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610MappingMaster)
  End Interface
End Namespace

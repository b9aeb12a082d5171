' Declares one ship-via mapping row for an organization, organization unit and warehouse. It pairs
' PersonifyShipviaCode, exposed as an ICode and a String, with VendorShipViaCode, a plain String.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610ShipviaMapping classes implement.
  ''' </summary>
  Public Interface IINV610ShipviaMapping
    Inherits CALNENIX.API.Core.IBusinessObject
    Property PersonifyShipviaCode() As CALNENIX.API.Core.ICode
    Property PersonifyShipviaCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property WarehouseId() As String
    Property VendorShipViaCode() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
  End Interface
End Namespace

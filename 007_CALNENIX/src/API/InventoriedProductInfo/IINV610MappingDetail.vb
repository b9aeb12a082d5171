' Declares one field of an INV610 mapping for an organization, organization unit and warehouse. It
' holds a sequence number, a field-name code exposed as an ICode and a String, and a field length,
' plus read-only audit fields.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610MappingDetail classes implement.
  ''' </summary>
  Public Interface IINV610MappingDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' SequenceNumber and FieldLength are Decimal rather than an integer type.
    ''' </summary>
    Property SequenceNumber() As Decimal
    Property FieldNameCode() As CALNENIX.API.Core.ICode
    Property FieldNameCodeString() As String
    Property FieldLength() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property WarehouseId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
  End Interface
End Namespace

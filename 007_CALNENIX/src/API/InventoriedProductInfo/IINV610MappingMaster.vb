' Declares the header of an INV610 mapping for one organization, organization unit and warehouse.
' It holds file format, delimiter, enclosed-by and date format codes, each exposed as an ICode and
' a String, and a fixed field length. Its fields come through the read-only Details collection.
Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610MappingMaster classes implement.
  ''' </summary>
  Public Interface IINV610MappingMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FileFormatCode() As CALNENIX.API.Core.ICode
    Property FileFormatCodeString() As String
    Property DelimiterCode() As CALNENIX.API.Core.ICode
    Property DelimiterCodeString() As String
    Property EnclosedByCode() As CALNENIX.API.Core.ICode
    Property EnclosedByCodeString() As String
    Property FixedFieldLength() As Decimal
    Property DateFormatCode() As CALNENIX.API.Core.ICode
    Property DateFormatCodeString() As String
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' AddedOn and ChangedOn are typed DateTime here and Date elsewhere, but in Visual Basic these
    ''' are the same type.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.InventoriedProductInfo.IINV610MappingDetails
    Property WarehouseId() As String
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
  End Interface
End Namespace

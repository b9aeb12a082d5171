' One storage bin location in a warehouse, carrying the organization, unit, warehouse ID and bin
' location.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWarehouseBin classes implement.
  ''' </summary>
  Public Interface IProductWarehouseBin
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property WarehouseId() As String
    Property BinLocation() As String
    ''' <summary>
    ''' Read-only check that callers can consult before removing the bin from its collection.
    ''' </summary>
    ReadOnly Property CanBeDeleted() As Boolean
  End Interface
End Namespace

' Describes the assignment of a product id to a discount category code within an organization
' unit, with an ActiveFlag and read-only audit fields.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscountCategory classes implement.
  ''' </summary>
  Public Interface IProductDiscountCategory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProductId() As Long
    Property DiscountCategoryCode() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' DateTime here is the same type as the Date used in the sibling interfaces.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

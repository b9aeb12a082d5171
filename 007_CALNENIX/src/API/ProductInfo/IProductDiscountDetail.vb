' Describes one product attached to a discount, named by organization, unit, parent product and
' product code, with a read-only IProduct link and an IsDiscountProductValid check.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscountDetail classes implement.
  ''' </summary>
  Public Interface IProductDiscountDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductDiscountDetailId() As Long
    ''' <summary>
    ''' ProductDiscountId has no setter, so a detail cannot be moved to another discount through
    ''' this interface.
    ''' </summary>
    ReadOnly Property ProductDiscountId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ParentProduct() As String
    Property ProductCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property ProductDescription() As String
    Property ActiveFlag() As Boolean
    Function IsDiscountProductValid() As Boolean
  End Interface
End Namespace

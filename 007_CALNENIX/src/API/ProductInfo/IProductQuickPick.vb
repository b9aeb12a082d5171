' Declares one quick-pick entry that ties a product to an organization, an organization unit and a
' user. It carries public and fund-raising flags and an expiration date. The user id is available
' as an ICode and as a String. The product description and PublicProductsExists are read-only
' through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductQuickPick classes implement.
  ''' </summary>
  Public Interface IProductQuickPick
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProductId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    Property FundRaisingFlag() As Boolean
    Property PublicFlag() As Boolean
    Property ExpirationDate() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property UserId() As CALNENIX.API.Core.ICode
    Property UserIdString() As String
    ReadOnly Property ProductDescription() As String
    ReadOnly Property PublicProductsExists() As Boolean
  End Interface
End Namespace

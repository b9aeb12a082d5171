' Declares the header of a product's revenue distribution, with its product, effective dates,
' linked product, and a distribution method given as an ICode or a String. RevenueAccounts exposes
' its account rows as IProductRevenueDistributions. The linked product, the owning product and the
' related order details are read-only.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRevenueDistributionMaster classes implement.
  ''' </summary>
  Public Interface IProductRevenueDistributionMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property EffectiveBeginDate() As Date
    Property LinkedProductId() As Long
    Property EffectiveEndDate() As Date
    Property DistributionMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property RevenueAccounts() As CALNENIX.API.ProductInfo.IProductRevenueDistributions
    ReadOnly Property LinkedProduct() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrdersForAccount() As CALNENIX.API.OrderInfo.IOrderDetails
    Property DistributionMethodCodeString As String
  End Interface
End Namespace

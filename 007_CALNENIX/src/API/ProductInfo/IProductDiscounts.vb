Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscounts classes implement.
  ''' </summary>
  Public Interface IProductDiscounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ProductDiscountId As String, OrganizationId As String, OrganizationUnitId As String)
    Overloads Function Add(item As CALNENIX.API.ProductInfo.IProductDiscount) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDiscount
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductDiscount
    Overloads Sub Remove(item As CALNENIX.API.ProductInfo.IProductDiscount)
    Sub CreateAutomaticDiscount(DiscountPercentage As Double, Optional DiscountAmount As Double = 0.0, Optional Products() As CALNENIX.API.ProductInfo.IProduct = Nothing, Optional RateStructure As CALNENIX.API.ProductInfo.IRateStructure = Nothing, Optional RateCode As CALNENIX.API.Core.ICode = Nothing, Optional ProductClass As CALNENIX.API.Core.ICode = Nothing, Optional PurchasingGroup As CALNENIX.API.OrderInfo.IOrderPurchasingGroup = Nothing, Optional Customer As CALNENIX.API.CustomerInfo.ICustomer = Nothing, Optional MarketCode As String = "", Optional SalesMethod As String = "")
    Sub CreateManualDiscount(DiscountPercentage As Double, Optional DiscountAmount As Double = 0.0, Optional QuantityFrom As Integer = -1, Optional QuantityTo As Integer = -1)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductDiscount
  End Interface
End Namespace

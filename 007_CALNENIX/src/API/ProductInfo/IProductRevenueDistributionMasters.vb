' Declares a typed collection of IProductRevenueDistributionMaster items, whose shadowing Item
' returns that type.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRevenueDistributionMasters classes implement.
  ''' </summary>
  Public Interface IProductRevenueDistributionMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster
    ''' <summary>
    ''' Fill takes product id, effective begin date and linked product id, matching three properties
    ''' of the element. DateTime here is the same type as Date.
    ''' </summary>
    Overloads Sub Fill(ProductId As Long, EffectiveBeginDate As DateTime, LinkedProductId As Long)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster)
  End Interface
End Namespace

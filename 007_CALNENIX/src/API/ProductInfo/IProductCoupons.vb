' Declares the typed collection of product coupons, shadowing the base Item so indexing returns
' IProductCoupon and adding typed Add, AddNew, CreateNew and Remove overloads.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCoupons classes implement.
  ''' </summary>
  Public Interface IProductCoupons
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCoupon
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCoupon) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCoupon
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductCoupon
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCoupon)
  End Interface
End Namespace

' Typed collection contract for customer coupons, offering typed Add, CreateNew, Remove and an
' indexer, but no typed AddNew.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCoupons classes implement.
  ''' </summary>
  Public Interface ICustomerCoupons
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCoupon) As Integer
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCoupon
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCoupon)
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerCoupon.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCoupon
  End Interface
End Namespace

' Typed collection contract for coupon views, narrowing the base indexer and add and remove
' members to ICustomerCouponView.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCouponViewList classes implement.
  ''' </summary>
  Public Interface ICustomerCouponViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns ICustomerCouponView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCouponView
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCouponView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCouponView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCouponView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCouponView)
  End Interface
End Namespace

' Collection contract for coupon-with-amount views, filled by coupon id and adding typed AddNew,
' CreateNew and Remove members.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCouponWithAmountViewList classes implement.
  ''' </summary>
  Public Interface ICustomerCouponWithAmountViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' CouponId is passed as a String, matching the String CouponId on the view type.
    ''' </summary>
    Overloads Sub Fill(CouponId As String)
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCouponWithAmountView)
  End Interface
End Namespace

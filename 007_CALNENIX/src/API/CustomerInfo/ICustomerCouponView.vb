' Read-only view contract over a customer coupon, giving display-oriented values: description,
' status, amount, percentage, instructions and product details. No member can be set.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCouponView classes implement.
  ''' </summary>
  Public Interface ICustomerCouponView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CouponCode() As String
    ReadOnly Property Description() As String
    ''' <summary>
    ''' Status, Amount and Percentage are Strings here rather than codes or numbers, so arithmetic
    ''' needs parsing first.
    ''' </summary>
    ReadOnly Property Status() As String
    ReadOnly Property Amount() As String
    ReadOnly Property Percentage() As String
    ReadOnly Property Instructions() As String
    ReadOnly Property CouponScopeRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Subsystem() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property ProductType() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property TargetOrderNumber() As String
    ''' <summary>
    ''' TargetLineNumber is a String here, while ICustomerCoupon uses Decimal for
    ''' TargetOrderLineNumber.
    ''' </summary>
    ReadOnly Property TargetLineNumber() As String
    ReadOnly Property ExpirationDate() As Date
  End Interface
End Namespace

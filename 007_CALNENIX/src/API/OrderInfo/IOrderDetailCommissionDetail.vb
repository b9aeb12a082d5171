' Contract for one commission activity entry under a commission: the activity, its status and
' dates, the percent and base amounts, the price source, and the payment it was settled in. It
' links upward through OrderDetailCommissionId and to a payment through CommissionPaymentId, both
' Long. Each of its five coded fields has an ICode property and a String twin.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCommissionDetail classes implement.
  ''' </summary>
  Public Interface IOrderDetailCommissionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderDetailCommissionDetailId() As Long
    Property OrderDetailCommissionId() As Long
    Property CommissionActivityCode() As CALNENIX.API.Core.ICode
    Property CommissionActivityCodeString() As String
    Property CommissionActivityDate() As Date
    Property AdjustmentReasonCode() As CALNENIX.API.Core.ICode
    Property AdjustmentReasonCodeString() As String
    Property CommissionActivityStatusCode() As CALNENIX.API.Core.ICode
    Property CommissionActivityStatusCodeString() As String
    Property CommissionActivityStatusDate() As Date
    ''' <summary>
    ''' CommissionPercent, BaseCommissionableAmount and BaseCommissionAmount are independent
    ''' settable Decimals, and nothing in the contract ties one to the others.
    ''' </summary>
    Property CommissionPercent() As Decimal
    Property BaseCommissionableAmount() As Decimal
    Property CommissionPriceSourceCode() As CALNENIX.API.Core.ICode
    Property CommissionPriceSourceCodeString() As String
    Property BaseCommissionAmount() As Decimal
    Property ManualUpdateFlag() As Boolean
    Property CommissionPaymentId() As Long
    Property CommissionPaymentStatusCode() As CALNENIX.API.Core.ICode
    Property CommissionPaymentStatusCodeString() As String
    Property OverrideFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

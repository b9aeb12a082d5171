' Contract for one sales representative's commission assignment on an order line. It carries the
' rep's master and sub customer ids, commission type and percent, ship and bill assignment flags,
' an override flag, comments and a check number, plus read-only audit fields and a
' SalesRepCustomer object.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailSalesRep classes implement.
  ''' </summary>
  Public Interface IOrderDetailSalesRep
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderDetailSalesRepId() As Long
    Property OrderSalesRepCustomerId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property SalesRepMasterCustomerId() As String
    Property SalesRepSubCustomerId() As Integer
    Property CommissionTypeCode() As CALNENIX.API.Core.ICode
    Property AssignedToShipCustomerFlag() As Boolean
    Property AssignedToBillCustomerFlag() As Boolean
    ''' <summary>
    ''' SalesRepCommissionPercent is a settable Decimal; the interface sets no range on it.
    ''' </summary>
    Property SalesRepCommissionPercent() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ManualOverrideFlag() As Boolean
    Property Comments() As String
    Property CommissionPaymentCheckNumber() As String
    Property ORD640Operator() As String
    ReadOnly Property SalesRepCustomer() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace

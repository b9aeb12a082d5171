' Record contract for a deferred receipt on one order line, holding an authorization reference, a
' receipt number, an authorization expiry date and a credit card profile id.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDeferredReceipts classes implement.
  ''' </summary>
  Public Interface IOrderDeferredReceipts
    Inherits CALNENIX.API.Core.IBusinessObject
    Property DeferredAuthReference() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property DeferredReceiptNumber() As Long
    Property DeferredCCAuthExpDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is typed String here, whereas the neighbouring interfaces type it as Long.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    Property CustomerCreditCardProfileId() As Long
  End Interface
End Namespace

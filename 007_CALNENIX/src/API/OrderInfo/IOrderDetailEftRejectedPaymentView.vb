' Read-only contract for a display row of a rejected EFT payment. It combines the payment's id,
' order line, due date, amount and attempt count with a line description, an account description,
' a Collected string and the bill-to customer ids. Its detail rows use the same
' IOrderDetailEftRejectedPaymentDetails type as the editable payment's Details.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftRejectedPaymentView classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftRejectedPaymentView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderDetailEftRejectedPymtId() As Long
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Integer
    ReadOnly Property Description() As String
    ReadOnly Property DueDate() As DateTime
    ReadOnly Property DueAmount() As String
    ReadOnly Property AccountDescription() As String
    ReadOnly Property RejectedPymtCollectionAttempts() As Integer
    ReadOnly Property Collected() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property Subsystem() As String
    ReadOnly Property OrderDetailRejectedPaymentDetails() As CALNENIX.API.OrderInfo.IOrderDetailEftRejectedPaymentDetails
  End Interface
End Namespace

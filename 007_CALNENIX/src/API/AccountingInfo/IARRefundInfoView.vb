' Declares a read-only view of one refund voucher. It joins voucher fields with the bill, ship and
' receipt customer ids, order and invoice numbers, check or card details and audit stamps. Every
' member is a getter, so code holding this type can inspect the row but cannot change it.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARRefundInfoView classes implement.
  ''' </summary>
  Public Interface IARRefundInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property TransactionDate() As DateTime
    ReadOnly Property VoucherNumber() As Long
    ReadOnly Property RefundAmount() As Decimal
    ReadOnly Property VoucherLabelName() As String
    ReadOnly Property VoucherStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Comments() As String
    ''' <summary>
    ''' Voucher and receipt sub-customer ids are String, while the bill and ship sub-customer ids
    ''' below are Integer, so matching them across these properties needs a conversion.
    ''' </summary>
    ReadOnly Property VoucherMasterCustomerId() As String
    ReadOnly Property VoucherSubCustomerId() As String
    ReadOnly Property CheckDate() As DateTime
    ReadOnly Property CheckNumber() As String
    ReadOnly Property CreditCardFlag() As Boolean
    ReadOnly Property CCAuthorization() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrderNumber() As String
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property ReceiptMasterCustomerId() As String
    ReadOnly Property ReceiptSubCustomerId() As String
  End Interface
End Namespace

' Typed collection of IARVoucher objects that also builds refunds. It can refund one receipt for
' one or several order lines, an entire order, or an entire receipt, and each of these returns an
' IARVouchers. ReverseRefund works on a voucher number.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARVouchers classes implement.
  ''' </summary>
  Public Interface IARVouchers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARVoucher
    Overloads Sub Fill(ByVal VoucherNumber As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARVoucher) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARVoucher
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARVoucher
    Overloads Sub Remove(item As CALNENIX.API.AccountingInfo.IARVoucher)
    ''' <summary>
    ''' ReceiptNumber is Integer in these refund methods but Long on IARTransaction, so a receipt
    ''' number must fit the Integer range to be passed. Both optional flags default to False.
    ''' </summary>
    Function CreateRefundForSingleReceiptAndOrderLine(ReceiptNumber As Integer, OrderNumber As String, OrderLineNumber As Integer, OrderLineAmountToRefund As Decimal, Optional AddToCurrentCollection As Boolean = False, Optional RefundEntireAvailableAmount As Boolean = False) As CALNENIX.API.AccountingInfo.IARVouchers
    ''' <summary>
    ''' Order line numbers, amounts to refund and available amounts arrive as three separate arrays,
    ''' so each index ties one line to its two amounts.
    ''' </summary>
    Function CreateRefundForSingleReceiptAndMultipleOrderLines(ReceiptNumber As Integer, OrderNumber As String, OrderLineNumbers As Integer(), OrderLineAmountToRefund As Decimal(), IsCheckRefund As Boolean, IsPreSettled As Boolean, CreditCardInfo As CALNENIX.API.Core.ICCProcessingInterface.ICreditCard, ReceiptRefundAmount As Decimal, ActualOrderLineAmountAvailables As Decimal()) As CALNENIX.API.AccountingInfo.IARVouchers
    Function CreateRefundForEntireOrder(OrderNumber As String) As CALNENIX.API.AccountingInfo.IARVouchers
    Function CreateRefundForEntireReceipt(ReceiptNumber As Integer) As CALNENIX.API.AccountingInfo.IARVouchers
    ''' <summary>
    ''' ReverseRefund takes a Long voucher number and returns a String rather than a collection.
    ''' </summary>
    Function ReverseRefund(VoucherNumber As Long) As String
  End Interface
End Namespace

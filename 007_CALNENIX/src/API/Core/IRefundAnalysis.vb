' Declares one bindable refund entry tied to an order, invoice and voucher. The voucher, bill-to,
' ship-to and receipt customers are each held as a master id String plus a sub id Integer,
' together with check details, card authorization, and credit card and PayPal flags.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IRefundAnalysis

    Property OrderNumber As String
    Property InvoiceNumber As String
    Property VoucherNumber As String
    Property TxnDate As DateTime
    Property VoucherLabelName As String
    Property VoucherStatusCode As ICode
    'Add PromS-1856 Receipt Type and Status Code are now showing as blank in Receipt Analysis report
    Property VoucherStatusCodeString As String

    Property Comments As String
    Property VoucherMasterCustomerId As String
    Property VoucherSubCustomerId As Integer
    Property CheckNumber As String
    Property CheckDate As DateTime
    Property CreditCardFlag As Boolean
    Property CCAuthorization As String
    Property BillMasterCustomerId As String
    Property BillSubCustomerId As Integer
    Property ShipMasterCustomerId As String
    Property ShipSubCustomerId As Integer
    Property ReceiptMasterCustomerId As String
    Property ReceiptSubCustomerId As Integer
    ''' <summary>
    ''' Amount in fartxn
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property RefundAmount() As Decimal
    ''' <summary>
    ''' RefundAmount and Transactions are independent settable members, and nothing in this
    ''' interface ties the amount to the transactions.
    ''' </summary>
    Property Transactions() As IBusinessObjectCollection
    Property Container() As IRefundAnalysisList
    Property PayPalFlag As Boolean
End Interface
End Namespace

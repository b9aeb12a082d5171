' Declares one bindable receipt line against an order line. It carries the billed, receipt,
' balance and write-off amounts, the transaction and receipt business objects with the transaction
' number, voucher and invoice numbers, and card billing description texts. Container links it to
' its IReceiptDetails.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReceiptDetail

    Property OrderNumber As String
    Property OrderLineNumber As Integer
    Property ProductDescription As String
    Property ShipToName As String
    Property BilledAmount As Decimal
    Property ReceiptAmount As Decimal
    Property BalanceAmount As Decimal
    Property LineStatus As String
    Property FarTxnNumber As Integer
    Property FarReceipt As BusinessObject
    Property FarTxn As BusinessObject   'Receipt FARTxn
    Property Container() As IReceiptDetails
    Property VoucherNumber As String
    Property InvoiceNumber As String
    Property Writeoff As Decimal
    Property ProductId As Long
    Property Application As String
    Property CCBillingDescription As String
    Property CCPhoneBillingDescription As String
    Property CCURLBillingDescription As String
    Property CCCityBillingDescription As String
    ''' <summary>
    ''' The one method here, and it takes a single amount; every other value is set through
    ''' properties.
    ''' </summary>
    Sub SetReceiptInfo(ByVal Amount As Decimal)
End Interface
End Namespace

' Declares one bindable line of a receipt reversal against an order line. Unlike IReceiptDetail,
' it splits the received amount into this receipt's share and other receipts' share, and it has no
' Container or methods.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReceiptReversal

    Property OrderNumber As String
    Property OrderLineNumber As Integer
    Property ProductDescription As String
    Property ShipToName As String
    Property BilledAmount As Decimal
    Property ThisReceiptAmount As Decimal
    Property OtherReceiptAmount As Decimal
    Property BalanceAmount As Decimal
    Property LineStatus As String
    Property FarTxnNumber As Integer
    Property FarReceipt As BusinessObject
    Property FarTxn As BusinessObject
    Property VoucherNumber As String

End Interface
End Namespace

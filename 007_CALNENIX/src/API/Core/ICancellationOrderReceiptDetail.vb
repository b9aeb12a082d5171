' Describes one order line's part in a cancellation receipt. It is the row type held by
' ICancellationReceiptDetail.ReceiptOrderDetails. Each row carries the order and line, the
' invoice, the bill-to and ship-to customers, and the amount available with the refund taken
' against it. It also carries the order's currency, exchange rate and rate date, a link back to
' its cancellation, and a return.
#Region " Imports "

Imports CALNENIX.SqlObjects
Imports CALNENIX.Converter
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel

#End Region

Namespace API.Core

    <System.ComponentModel.Bindable(True)> _
    <ListBindable(True)> _
    Public Interface ICancellationOrderReceiptDetail

        Property ReceiptNo As Long
        Property OrderNumber As String
        Property OrderLineNumber As Integer
        Property InvoiceNumber As String
        Property InvoiceDate As Date
        ''' <summary>
        ''' Each customer is a pair: a string master ID plus an integer sub ID, for bill-to and
        ''' ship-to alike.
        ''' </summary>
        Property BillMasterCustomerID As String
        Property BillSubCustomerID As Integer
        Property ShipMasterCustomerID As String
        Property ShipSubCustomerID As Integer
        Property CurrencyCode As String
        Property ActualAmountAvailable As Decimal
        Property ActualRefundAmount As Decimal
        ''' <summary>
        ''' OrderCurrencyCode can differ from the row's CurrencyCode, so the order's own exchange
        ''' rate and rate date travel with it.
        ''' </summary>
        Property OrderCurrencyCode As String
        Property OrderExchangeRate As Decimal
        Property OrderExchangeRateDate As Date
        Property ProductID As Long
        Property Subsystem As String

        Property ProductTypeCode As String
        Property LineStatusCode As String
        Property OrderDescription As String


        Property CurrentCancellationObject As ICancellationDetail

        Property IsRecomputeRefundAmount As Boolean '[Ticket # 2326 Order Cancellation - Terminate Subscription when Canceling Recurring Payments]

        Property OrderReturn As IReturn ' [Backorder Line cancellation]
    End Interface
End Namespace

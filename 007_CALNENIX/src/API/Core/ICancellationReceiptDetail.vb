#Region " Imports "

Imports CALNENIX.SqlObjects
Imports CALNENIX.Converter
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel

#End Region

Namespace API.Core

    ''' <summary>
    ''' One receipt in a cancellation: the payer, how it was paid, the amount that can be refunded,
    ''' and the order lines it paid in ReceiptOrderDetails.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    <ListBindable(True)> _
    Public Interface ICancellationReceiptDetail
        Property ReceiptNo As Long
        Property PayorMasterCustomerID As String
        Property PayorSubCustomerID As Integer
        Property ReceiptDate As Date
        Property ReceiptTypeCode As String
        Property CurrencyCode As String

        ''' <summary>
        ''' CurrentExchangeRate is separate from ExchangeRate and its ExchangeRateDate, so both
        ''' rates can be held side by side.
        ''' </summary>
        Property CurrentExchangeRate As Decimal
        Property ExchangeRate As Decimal
        Property ExchangeRateDate As Date
        Property ActualAmountAvailable As Decimal
        Property ActualRefundAmount As Decimal

        Property ReceiptStatusCode As String
        Property PayorName As String
        Property CreditCardNo As String

        Property CCExpDate As Date
        Property CCName As String
        Property CCAddress As String
        Property CCCity As String
        Property CCState As String
        Property CCPostalCode As String
        Property CCCountryCode As String
        ''' <summary>
        ''' CCSecurityNumber and CCIssuerNumber are Integer, so leading zeros in the entered value
        ''' are not kept. For example, 012 is stored as 12.
        ''' </summary>
        Property CCSecurityNumber As Integer
        Property CCAuthorization As String
        Property CCRequestId As String
        Property CCIssuerNumber As Integer
        Property CCStartDate As Date
        Property CCManualAuthFlag As Boolean
        Property RefundToAddressID As Long
        Property RefundToAddressTypeCode As String
        Property CheckNumber As String
        Property CheckNotes As String

        ''' <summary>
        ''' These flags are independent Booleans. Nothing in this contract stops more than one of
        ''' them being True.
        ''' </summary>
        Property IsCCReceipt As Boolean
        Property IsPresettled As Boolean
        Property IsCheckPreCut As Boolean
        Property IsPayByCheck As Boolean
        Property ReceiptOrderDetails As ICancellationOrderReceiptDetails

        Property PayorAddress As String
        Property Cancellation As ICancellation
        ' Cancel all orders
        Property IsRecomputeRefundAmount As Boolean '[Ticket # 2326 Order Cancellation - Terminate Subscription when Canceling Recurring Payments]

        Property OrderReturn As IReturn

        Property OriginalCCAuthReference As String 'To have the reference of the original autherization(original refund) CC transaction at the receipt level so it is available all over the application
        Property OriginalCCAuthToken As String 'To have the Token of the original autherization(original refund) CC transaction at the receipt level so it is available all over the application
        ''' <summary>
        ''' Goes with the original authorisation reference and token above.
        ''' </summary>
        Property OriginalCCAuthRequestType As String

        Property AllowForcedRefund As Boolean
        Property ReceiptAmount As Decimal
        Property BaseEquivalentRefundAmount As Decimal
        ''' <summary>
        ''' Back reference to the list that holds this receipt.
        ''' </summary>
        Property Container As ICancellationReceiptDetails
        Property PaymentAmount As Decimal
        Property IsReceiptSelected As Boolean
        Property IsPayPalReceipt As Boolean

    End Interface
End Namespace

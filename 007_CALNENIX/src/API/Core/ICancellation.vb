' Defines the contract for cancelling an order: per-line ICancellationDetail entries reached
' through Details, order-level Consolidated totals whose names mirror the detail amounts, mode
' flags, and methods that recompute lines and generate and save the resulting transactions. A
' second Consolidated Actual set parallels the detail Actual amounts. Container links the
' cancellation to its ICancellations owner, while each detail points back through its Cancellation
' property.
Imports System
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Namespace API.Core
    <ListBindable(True), Bindable(True)> Public Interface ICancellation

        ''' <summary>
        ''' Checks a proposed fee amount against one specific line rather than the whole
        ''' cancellation.
        ''' </summary>
        Function IsCancellationFeeValid(ByVal CancellationAmount As Decimal, ByVal oCancellationDetail As ICancellationDetail) As Boolean
        ''' <summary>
        ''' The line number matches ICancellationDetail.OrderLineNo.
        ''' </summary>
        Function FindCancellationObject(ByVal OrderLineNo As Int32) As ICancellationDetail
        ''' <summary>
        ''' oMaster is typed Object, so the compiler does not check what is passed here or to
        ''' GenerateCancellationTransactions.
        ''' </summary>
        Function SaveCancellationTransactions(ByVal oMaster As Object) As Boolean
        Sub GenerateCancellationTransactions(ByVal oMaster As Object)
        ''' <summary>
        ''' ChangedColumn names the value the caller altered, with dAmount as its new amount. The
        ''' EffectiveDate default is a time-only Date literal, which equals an unset Date (1/1/0001
        ''' midnight). The other defaults (prorate on, reverse-all off, write-off on) correspond to
        ''' the ProrateFlag, ReverseAll and IsWriteOff properties below.
        ''' </summary>
        Sub RecomputeCancellationLines(ByVal OrderLineNo As Int32, ByVal ChangedColumn As String, ByVal dAmount As Decimal, Optional ByVal EffectiveDate As Date = #12:00:00 AM#, Optional ByVal ProrateFlag As Boolean = True, Optional ByVal ReverseAll As Boolean = False, Optional ByVal WriteoffNeeded As Boolean = True)
        ''' <summary>
        ''' Callers that leave out calledfrom pass an empty string.
        ''' </summary>
        Function UpdateRefundAmountForLines(ByVal OrderLineNumber As Integer, ByVal ReceiptNumber As Long, ByVal RefundAmount As Decimal, Optional ByVal calledfrom As String = "") As Boolean
        Property IsCancellationValid() As Boolean
        Property IsCancellationProforma() As Boolean
        Property ConsolidatedAccountReceivable() As Decimal
        ''' <summary>
        ''' These Consolidated amounts carry names matching ICancellationDetail amounts, such as
        ''' ActualRefund and CancellationFees.
        ''' </summary>
        Property ConsolidatedActualRefund() As Decimal

        Property ConsolidatedAdjustmentAR() As Decimal
        Property ConsolidatedAdjustmentTaxes() As Decimal
        Property ConsolidatedCancellationFees() As Decimal

        Property ConsolidatedInvoiced() As Decimal
        Property ConsolidatedOrderAdjustment() As Decimal
        Property ConsolidatedOrderBalance() As Decimal
        Property ConsolidatedOrderRefunded() As Decimal
        Property ConsolidatedPaid() As Decimal
        Property ConsolidatedPaidLessRefund() As Decimal
        Property ConsolidatedPrepaidLiabilty() As Decimal
        Property ConsolidatedRecognizedRevenue() As Decimal
        Property ConsolidatedResultingBalance() As Decimal
        Property ConsolidatedServiceReversed() As Decimal

        Property ConsolidatedShipAmount() As Decimal
        Property ConsolidatedAvailableRefund() As Decimal
        Property ConsolidatedSuggestedRefund() As Decimal
        Property ConsolidatedWriteOffRecognizedCredit() As Decimal
        Property ConsolidatedWriteOffRecognizedDebit() As Decimal

        Property ConsolidatedTaxRecognized() As Decimal
        Property ConsolidatedCreditTransfer() As Decimal

        Property ConsolidatedProductTotal() As Decimal
        Property ConsolidatedRemainingOrderBalance() As Decimal
        Property OrderDate() As Date
        ''' <summary>
        ''' Also exposed per line as ICancellationDetail.OrderExchangeRate.
        ''' </summary>
        Property OrderExchangeRate() As Decimal

        ''' <summary>
        ''' The Actual set parallels the Actual amounts on each ICancellationDetail, such as
        ''' ActualPaidLessRefund and ActualCancellationFees.
        ''' </summary>
        Property ConsolidatedActualInvoiced() As Decimal
        Property ConsolidatedActualPaid() As Decimal
        Property ConsolidatedActualOrderAdjustment() As Decimal
        Property ConsolidatedActualOrderRefunded() As Decimal
        Property ConsolidatedActualOrderBalance() As Decimal
        Property ConsolidatedActualPaidLessRefund() As Decimal
        Property ConsolidatedActualRecognizedRevenue() As Decimal
        Property ConsolidatedActualTaxRecognized() As Decimal
        Property ConsolidatedActualCancellationFees() As Decimal
        Property ConsolidatedActualSuggestedRefund() As Decimal
        Property ConsolidatedActualActualRefund() As Decimal
        Property ConsolidatedActualWriteOffRecognizedDebit() As Decimal
        Property ConsolidatedActualResultingBalance() As Decimal


        ''' <summary>
        ''' Mode switches for the cancellation; several repeat the options
        ''' RecomputeCancellationLines also takes as arguments.
        ''' </summary>
        Property ProrateFlag() As Boolean
        Property ReverseAll() As Boolean
        Property RecognizePaidAmount() As Boolean
        Property RecognizeAll() As Boolean
        Property IsWriteOff() As Boolean
        Property IsCreateRefund() As Boolean
        Property PayableAccount() As String
        Property IsForcedCancellationFee() As Boolean
        Property IsReturnMode() As Boolean
        Property IsTransferMode() As Boolean
        Property IsOrderCancellation() As Boolean
        Property IsRefundPossible() As Boolean
        Property IsSaved() As Boolean
        Property EffectiveDate() As Date
        Property IsFromTRSProcess() As Boolean
        ''' <summary>
        ''' An enumerated mode, unlike the Boolean flags around it.
        ''' </summary>
        Property RefundCancelMode() As CALNENIX.Enumerations.OrderInfo.RefundCancelMode
        Property IsTerminateStandingOrder() As Boolean
        Property RecognitionMethod() As String
        Property IsCCReceiptExists() As Boolean
        Property IsForcedWriteOff() As Boolean
        ''' <summary>
        ''' Code lists are read-only; the caller chooses from them through the matching writable
        ''' properties, such as ChangeReasonCode.
        ''' </summary>
        ReadOnly Property OrderReceiptList() As ICodeList
        Property ChangeReasonCode() As String
        ReadOnly Property ChangeReasonCodeList() As ICodeList
        ReadOnly Property IsMultipleReceipt() As Boolean
        ReadOnly Property IsMultipleCCReceipts() As Boolean
        ReadOnly Property ReceiptCountDescription() As String
        ReadOnly Property CCReceiptCountDescription() As String
        ''' <summary>
        ''' Receipt-level details are kept apart from the per-line Details collection.
        ''' </summary>
        ReadOnly Property ReceiptDetails() As ICancellationReceiptDetails
        ReadOnly Property Details() As ICancellationDetails
        ''' <summary>
        ''' Back-reference to the owning ICancellations collection.
        ''' </summary>
        Property Container() As ICancellations
        Property InvoiceCurrency() As String
        Property Comments() As String

        ReadOnly Property RecognitionMethodCodeList() As ICodeList
        ReadOnly Property IsRecognitionMethodRequired() As Boolean
        ''' <summary>
        ''' Read-only, so the target line cannot be set through this interface.
        ''' </summary>
        ReadOnly Property LineToBeCancelled() As Int32

        Property IsPayPalReceiptExists() As Boolean
        ''' <summary>
        ''' Typed from the AccountingInfo API, linking the cancellation to receivable transactions.
        ''' </summary>
        Property ARTransanctions() As CALNENIX.API.AccountingInfo.IARTransactions

    End Interface
End Namespace

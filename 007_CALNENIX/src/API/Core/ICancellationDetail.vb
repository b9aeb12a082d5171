' Defines one order line within a cancellation: its identifiers, general-ledger accounts and
' companies, per-line amounts, service dates, transfer options and bill-to and ship-to customers.
' OrderLineNo is the value ICancellation.FindCancellationObject looks lines up by, and
' Cancellation points back to the owning ICancellation. Many amounts here carry the same names as
' the ICancellation Consolidated totals.
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports System
Namespace API.Core
    <Bindable(True), ListBindable(True)> Public Interface ICancellationDetail

        ''' <summary>
        ''' Key matched by ICancellation.FindCancellationObject and RecomputeCancellationLines.
        ''' </summary>
        Property OrderLineNo() As Int32
        Property PayPriority() As Int32

        Property IsPPLTransaction() As Boolean
        Property IsCreditWriteOffRequired() As Boolean
        Property IsRecognized() As Boolean
        Property IsRecognizedChanged() As Boolean
        Property Description() As String
        Property SubSystem() As String
        ''' <summary>
        ''' Accounts come in pairs with a matching company property, for example ArAccount with
        ''' ARCompany.
        ''' </summary>
        Property ArAccount() As String
        Property WriteOffAccount() As String
        Property ARCompany() As String
        Property WriteoffCompany() As String
        Property PPLAccount() As String
        Property CancellationAccount() As String


        ''' <summary>
        ''' Per-line amounts whose names recur as Consolidated totals on ICancellation.
        ''' </summary>
        Property PaidLessRefund() As Decimal
        Property RecognizedRevenue() As Decimal
        Property ServiceReversed() As Decimal
        Property CancellationFees() As Decimal
        Property AvailableRefund() As Decimal
        Property SuggestedRefund() As Decimal
        Property ActualRefund() As Decimal
        Property AdjustmentTaxes() As Decimal
        Property AdjustmentRecognizedRevenue() As Decimal
        Property WriteOffRecognizedDebit() As Decimal
        Property WriteOffRecognizedCredit() As Decimal
        Property AdjustmentAR() As Decimal
        Property Invoiced() As Decimal
        Property Paid() As Decimal
        Property OrderAdjustment() As Decimal
        Property OrderRefunded() As Decimal
        Property ResultingBalance() As Decimal
        Property PrepaidLiabilty() As Decimal
        Property AccountReceivable() As Decimal

        Property ShipAmount() As Decimal
        ''' <summary>
        ''' Tax inputs for the line, set beside the adjustment amounts TaxableAdjustmentAmount and
        ''' AdjustedSalesTax.
        ''' </summary>
        Property OrderTaxableAmount() As Decimal
        Property OrderTotalBeforeTaxes() As Decimal
        Property OrderBalance() As Decimal
        Property ResultingAR() As Decimal
        Property TaxableAdjustmentAmount() As Decimal
        Property AdjustedSalesTax() As Decimal


        Property TaxRecognized() As Decimal
        ''' <summary>
        ''' A date held per line, separate from ICancellation.EffectiveDate.
        ''' </summary>
        Property CancellationEffectiveDate() As Date
        Property FractionOfService() As Decimal
        ''' <summary>
        ''' General transfer flag; the IsXfer properties further down say where the transfer goes.
        ''' </summary>
        Property Transfer() As Boolean

        Property CreditTransfer() As Decimal
        Property RemainingOrderBalance() As Decimal
        Property EarnedforService() As Decimal
        Property ProductTotal() As Decimal
        Property ParentProduct() As String
        Property ProductId() As Integer
        Property ProductCode() As String
        Property ProductDescription() As String


        Property FulfillStatusCode() As String
        ''' <summary>
        ''' Customers are identified by a string master id plus an integer sub id, for both bill-to
        ''' and ship-to.
        ''' </summary>
        Property BillMasterCustomerId() As String
        Property BillSubCustomerId() As Integer
        Property ShipMasterCustomerId() As String
        Property ShipSubCustomerId() As Integer
        Property OrderNo() As String
        Property RateStructure() As String
        Property RateCode() As String
        Property IsXferToNewShipTo() As Boolean
        Property IsXferToProduct() As Boolean
        Property IsXferToNewOrder() As Boolean

        Property IsBilltoEqualShipto() As Boolean
        Property IsResetInitalStart() As Boolean
        ''' <summary>
        ''' Original service dates are kept beside TransferDate and NewEndDate so both the old and
        ''' the changed period are available.
        ''' </summary>
        Property OrigBeginDate() As Date
        Property OrigEndDate() As Date
        Property TransferDate() As Date
        Property NewEndDate() As Date
        Property ShipLabelName() As String
        Property BillLabelName() As String
        ''' <summary>
        ''' Actual amounts parallel the Consolidated Actual totals on ICancellation.
        ''' </summary>
        Property ActualPaidLessRefund() As Decimal
        Property ActualRecognizedRevenue() As Decimal
        Property ActualTaxRecognized() As Decimal
        Property ActualCancellationFees() As Decimal
        Property ActualSuggestedRefund() As Decimal
        Property ActualActualRefund() As Decimal
        Property ActualWriteOffRecognizedDebit() As Decimal
        Property OrderExchangeRate() As Decimal
        ''' <summary>
        ''' Back-reference to the owning cancellation.
        ''' </summary>
        Property Cancellation() As ICancellation
        Property IsRecomputeRefundAmount() As Boolean
        Property IsSystemChange() As Boolean

    End Interface
End Namespace

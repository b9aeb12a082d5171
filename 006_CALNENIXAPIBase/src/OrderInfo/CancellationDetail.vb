' Holds one cancellation line's data as auto-properties that implement ICancellationDetail, with
' no logic of its own. Values are only stored and read back: nothing is computed, validated or
' kept in step between properties.
Imports CALNENIX.API.Core

Namespace OrderInfo
    ''' <summary>
    ''' One order line of a cancellation, with the amounts Cancellation works out for it.
    ''' </summary>
    <Serializable()>
    Public Class CancellationDetail
        Implements ICancellationDetail

        ''' <summary>
        ''' Each property accepts any value. Setting one never updates a related amount or flag, so
        ''' whoever fills the object has to keep the figures consistent.
        ''' </summary>
        Public Property OrderLineNo As Int32 Implements ICancellationDetail.OrderLineNo
        Public Property PayPriority As Int32 Implements ICancellationDetail.PayPriority
        Public Property IsPPLTransaction As Boolean Implements ICancellationDetail.IsPPLTransaction
        Public Property IsCreditWriteOffRequired As Boolean Implements ICancellationDetail.IsCreditWriteOffRequired
        Public Property IsRecognized As Boolean Implements ICancellationDetail.IsRecognized
        Public Property IsRecognizedChanged As Boolean Implements ICancellationDetail.IsRecognizedChanged
        ''' <summary>
        ''' String properties start as Nothing rather than an empty string, so code that reads them
        ''' before they are assigned has to allow for Nothing.
        ''' </summary>
        Public Property Description As String Implements ICancellationDetail.Description
        Public Property SubSystem As String Implements ICancellationDetail.SubSystem
        Public Property ArAccount As String Implements ICancellationDetail.ArAccount
        Public Property WriteOffAccount As String Implements ICancellationDetail.WriteOffAccount
        Public Property ARCompany As String Implements ICancellationDetail.ARCompany
        Public Property WriteoffCompany As String Implements ICancellationDetail.WriteoffCompany
        Public Property PPLAccount As String Implements ICancellationDetail.PPLAccount
        Public Property CancellationAccount As String Implements ICancellationDetail.CancellationAccount
        ''' <summary>
        ''' Decimal amounts start at zero, so an amount that was never assigned looks the same as a
        ''' real zero.
        ''' </summary>
        Public Property PaidLessRefund As Decimal Implements ICancellationDetail.PaidLessRefund
        Public Property RecognizedRevenue As Decimal Implements ICancellationDetail.RecognizedRevenue
        Public Property ServiceReversed As Decimal Implements ICancellationDetail.ServiceReversed
        Public Property CancellationFees As Decimal Implements ICancellationDetail.CancellationFees
        Public Property AvailableRefund As Decimal Implements ICancellationDetail.AvailableRefund
        Public Property SuggestedRefund As Decimal Implements ICancellationDetail.SuggestedRefund
        Public Property ActualRefund As Decimal Implements ICancellationDetail.ActualRefund
        Public Property AdjustmentTaxes As Decimal Implements ICancellationDetail.AdjustmentTaxes
        Public Property AdjustmentRecognizedRevenue As Decimal Implements ICancellationDetail.AdjustmentRecognizedRevenue
        Public Property WriteOffRecognizedDebit As Decimal Implements ICancellationDetail.WriteOffRecognizedDebit
        Public Property WriteOffRecognizedCredit As Decimal Implements ICancellationDetail.WriteOffRecognizedCredit
        Public Property AdjustmentAR As Decimal Implements ICancellationDetail.AdjustmentAR
        Public Property Invoiced As Decimal Implements ICancellationDetail.Invoiced
        Public Property Paid As Decimal Implements ICancellationDetail.Paid
        Public Property OrderAdjustment As Decimal Implements ICancellationDetail.OrderAdjustment
        Public Property OrderRefunded As Decimal Implements ICancellationDetail.OrderRefunded
        Public Property ResultingBalance As Decimal Implements ICancellationDetail.ResultingBalance
        Public Property PrepaidLiabilty As Decimal Implements ICancellationDetail.PrepaidLiabilty
        Public Property AccountReceivable As Decimal Implements ICancellationDetail.AccountReceivable
        Public Property ShipAmount As Decimal Implements ICancellationDetail.ShipAmount
        Public Property OrderTaxableAmount As Decimal Implements ICancellationDetail.OrderTaxableAmount
        Public Property OrderTotalBeforeTaxes As Decimal Implements ICancellationDetail.OrderTotalBeforeTaxes
        Public Property OrderBalance As Decimal Implements ICancellationDetail.OrderBalance
        Public Property ResultingAR As Decimal Implements ICancellationDetail.ResultingAR
        Public Property TaxableAdjustmentAmount As Decimal Implements ICancellationDetail.TaxableAdjustmentAmount
        Public Property AdjustedSalesTax As Decimal Implements ICancellationDetail.AdjustedSalesTax
        Public Property TaxRecognized As Decimal Implements ICancellationDetail.TaxRecognized
        ''' <summary>
        ''' Date properties start at the default Date value until assigned.
        ''' </summary>
        Public Property CancellationEffectiveDate As Date Implements ICancellationDetail.CancellationEffectiveDate
        Public Property FractionOfService As Decimal Implements ICancellationDetail.FractionOfService
        Public Property Transfer As Boolean Implements ICancellationDetail.Transfer
        Public Property CreditTransfer As Decimal Implements ICancellationDetail.CreditTransfer
        Public Property RemainingOrderBalance As Decimal Implements ICancellationDetail.RemainingOrderBalance
        Public Property EarnedforService As Decimal Implements ICancellationDetail.EarnedforService
        Public Property ProductTotal As Decimal Implements ICancellationDetail.ProductTotal
        Public Property ParentProduct As String Implements ICancellationDetail.ParentProduct
        Public Property ProductId As Integer Implements ICancellationDetail.ProductId
        Public Property ProductCode As String Implements ICancellationDetail.ProductCode
        Public Property ProductDescription As String Implements ICancellationDetail.ProductDescription
        Public Property FulfillStatusCode As String Implements ICancellationDetail.FulfillStatusCode
        Public Property BillMasterCustomerId As String Implements ICancellationDetail.BillMasterCustomerId
        Public Property BillSubCustomerId As Integer Implements ICancellationDetail.BillSubCustomerId
        Public Property ShipMasterCustomerId As String Implements ICancellationDetail.ShipMasterCustomerId
        Public Property ShipSubCustomerId As Integer Implements ICancellationDetail.ShipSubCustomerId
        Public Property OrderNo As String Implements ICancellationDetail.OrderNo
        Public Property RateStructure As String Implements ICancellationDetail.RateStructure
        Public Property RateCode As String Implements ICancellationDetail.RateCode
        Public Property IsXferToNewShipTo As Boolean Implements ICancellationDetail.IsXferToNewShipTo
        Public Property IsXferToProduct As Boolean Implements ICancellationDetail.IsXferToProduct
        Public Property IsXferToNewOrder As Boolean Implements ICancellationDetail.IsXferToNewOrder
        Public Property IsBilltoEqualShipto As Boolean Implements ICancellationDetail.IsBilltoEqualShipto
        Public Property IsResetInitalStart As Boolean Implements ICancellationDetail.IsResetInitalStart
        Public Property OrigBeginDate As Date Implements ICancellationDetail.OrigBeginDate
        Public Property OrigEndDate As Date Implements ICancellationDetail.OrigEndDate
        Public Property TransferDate As Date Implements ICancellationDetail.TransferDate
        Public Property NewEndDate As Date Implements ICancellationDetail.NewEndDate
        Public Property ShipLabelName As String Implements ICancellationDetail.ShipLabelName
        Public Property BillLabelName As String Implements ICancellationDetail.BillLabelName
        ''' <summary>
        ''' These Actual-prefixed properties are stored apart from the similarly named ones above,
        ''' and assigning either one leaves the other unchanged.
        ''' </summary>
        Public Property ActualPaidLessRefund As Decimal Implements ICancellationDetail.ActualPaidLessRefund
        Public Property ActualRecognizedRevenue As Decimal Implements ICancellationDetail.ActualRecognizedRevenue
        Public Property ActualTaxRecognized As Decimal Implements ICancellationDetail.ActualTaxRecognized
        Public Property ActualCancellationFees As Decimal Implements ICancellationDetail.ActualCancellationFees
        Public Property ActualSuggestedRefund As Decimal Implements ICancellationDetail.ActualSuggestedRefund
        Public Property ActualActualRefund As Decimal Implements ICancellationDetail.ActualActualRefund
        Public Property ActualWriteOffRecognizedDebit As Decimal Implements ICancellationDetail.ActualWriteOffRecognizedDebit
        Public Property OrderExchangeRate As Decimal Implements ICancellationDetail.OrderExchangeRate
        ''' <summary>
        ''' This holds a reference to the owning cancellation, not a copy of it. Serializing the
        ''' object through the Serializable attribute also serializes that reference, so the object
        ''' behind it must be serializable too.
        ''' </summary>
        Public Property Cancellation As ICancellation Implements ICancellationDetail.Cancellation
        Public Property IsRecomputeRefundAmount As Boolean Implements ICancellationDetail.IsRecomputeRefundAmount
        Public Property IsSystemChange As Boolean Implements ICancellationDetail.IsSystemChange
    End Class
End Namespace

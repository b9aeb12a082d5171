' Read-only financial breakdown of an order, or of one of its lines, set by one of the two Fill
' overloads. It covers sales, adjustments, refunds, receipts, credit card, transfer and balance
' figures. Each figure exists twice, once with a Base prefix and once with an Inv prefix.
' ActualCurrencyCode gives a currency code, and DisplayBaseCurrencyControls is the only settable
' member.
Imports System.ComponentModel

Namespace API.Core
    <Bindable(True)>
    <ListBindable(True)>
    Public Interface IOrderFinancialAnalysis
#Region " Properties "
        ''' <summary>
        ''' The first eight Base figures run from invoiced sales to cleared balance. The next seven,
        ''' from recorded balance to reversed CC rejects, form a second group. The Inv figures
        ''' follow the same layout.
        ''' </summary>
        ReadOnly Property BaseInvoicedSales() As Decimal
        ReadOnly Property BaseUnInvoicedSales() As Decimal
        ReadOnly Property BaseAdjustments() As Decimal
        ReadOnly Property BaseRefunds() As Decimal
        ReadOnly Property BaseClearedReceipts() As Decimal
        ReadOnly Property BaseDeferredCreditCards() As Decimal
        ReadOnly Property BaseTransfers() As Decimal
        ReadOnly Property BaseClearedBalance() As Decimal

        ReadOnly Property BaseRecordedBalance() As Decimal
        ReadOnly Property BaseUnpostedReceipts() As Decimal
        ReadOnly Property BasePendingCreditCards() As Decimal
        ReadOnly Property BaseFutureScheduledReceipts() As Decimal
        ReadOnly Property BaseReversedReceipts() As Decimal
        ReadOnly Property BaseReversedTransfers() As Decimal
        ReadOnly Property BaseReversedCCRejects() As Decimal

        ReadOnly Property InvInvoicedSales() As Decimal
        ReadOnly Property InvUnInvoicedSales() As Decimal
        ReadOnly Property InvAdjustments() As Decimal
        ReadOnly Property InvRefunds() As Decimal
        ReadOnly Property InvClearedReceipts() As Decimal
        ReadOnly Property InvDeferredCreditCards() As Decimal
        ReadOnly Property InvTransfers() As Decimal
        ReadOnly Property InvClearedBalance() As Decimal

        ReadOnly Property InvRecordedBalance() As Decimal
        ReadOnly Property InvUnpostedReceipts() As Decimal
        ReadOnly Property InvPendingCreditCards() As Decimal
        ReadOnly Property InvFutureScheduledReceipts() As Decimal
        ReadOnly Property InvReversedReceipts() As Decimal
        ReadOnly Property InvReversedTransfers() As Decimal
        ReadOnly Property InvReversedCCRejects() As Decimal
        ReadOnly Property ActualCurrencyCode() As String
        Property DisplayBaseCurrencyControls() As Boolean
#End Region

#Region " Methods "
        Sub Fill(ByVal OrderNumber As String)
        ''' <summary>
        ''' This overload narrows the analysis to one order line; the other takes only the order
        ''' number.
        ''' </summary>
        Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
#End Region
    End Interface
End Namespace

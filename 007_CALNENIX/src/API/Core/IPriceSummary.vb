' Declares a read-only price summary that gives the same monetary measures at three scopes: whole
' orders, master product lines and surcharge lines. Each scope has twelve line-amount totals,
' seven payment and balance totals and one uninvoiced balance. Line counts are Integers, while
' every amount, quantities included, is a Decimal, so quantity totals may be fractional.
Imports System.ComponentModel

Namespace API.Core


<Bindable(True), ListBindable(True)>
Public Interface IPriceSummary
    ''' <summary>
    ''' The only writable member, and it is typed as IPriceSummaryList, so a summary can reach the
    ''' list's RaiseListChangedEvenet to notify bound controls.
    ''' </summary>
    Property Container() As IPriceSummaryList
    ReadOnly Property CaptionString As String
    ''' <summary>
    ''' Contracts, insertion orders and order lines are counted separately, and order lines are
    ''' split again into master-product and surcharge counts, matching the amount scopes below.
    ''' </summary>
    ReadOnly Property NumberofContracts As Integer
    ReadOnly Property NumberofInsertionOrders As Integer
    ReadOnly Property NumberofOrderLines As Integer
    ReadOnly Property NumberofOrderLinesForMasterProducts As Integer
    ReadOnly Property NumberofOrderLinesForSurcharges As Integer

    ''' <summary>
    ''' Orders-scope amounts. The MasterProducts and Surcharges blocks repeat these twelve measures
    ''' in the same order, so a measure added to only one block leaves the three out of step.
    ''' </summary>
    ReadOnly Property OrdersTotalUnitPrice As Decimal
    ReadOnly Property OrdersTotalDiscount As Decimal
    ReadOnly Property OrdersTotalAgencyDiscount As Decimal
    ReadOnly Property OrdersTotalUnitAmount As Decimal
    ReadOnly Property OrdersTotalQuantity As Decimal
    ReadOnly Property OrdersTotalCouponAmount As Decimal
    ReadOnly Property OrdersTotalExtendedAmount As Decimal
    ReadOnly Property OrdersTotalAdjustments As Decimal
    ReadOnly Property OrdersTotalTax As Decimal

    ReadOnly Property OrdersTotalShipping As Decimal
    ReadOnly Property OrdersTotalCancellationFees As Decimal
    ReadOnly Property OrdersTotalLineTotals As Decimal

    ReadOnly Property MasterProductsTotalUnitPrice As Decimal
    ReadOnly Property MasterProductsTotalDiscount As Decimal
    ReadOnly Property MasterProductsTotalAgencyDiscount As Decimal
    ReadOnly Property MasterProductsTotalUnitAmount As Decimal
    ReadOnly Property MasterProductsTotalQuantity As Decimal
    ReadOnly Property MasterProductsTotalCouponAmount As Decimal
    ReadOnly Property MasterProductsTotalExtendedAmount As Decimal
    ReadOnly Property MasterProductsTotalAdjustments As Decimal
    ReadOnly Property MasterProductsTotalTax As Decimal

    ReadOnly Property MasterProductsTotalShipping As Decimal
    ReadOnly Property MasterProductsTotalCancellationFees As Decimal
    ReadOnly Property MasterProductsTotalLineTotals As Decimal

    ReadOnly Property SurchargesTotalUnitPrice As Decimal
    ReadOnly Property SurchargesTotalDiscount As Decimal
    ReadOnly Property SurchargesTotalAgencyDiscount As Decimal
    ReadOnly Property SurchargesTotalUnitAmount As Decimal

    ReadOnly Property SurchargesTotalQuantity As Decimal
    ReadOnly Property SurchargesTotalCouponAmount As Decimal
    ReadOnly Property SurchargesTotalExtendedAmount As Decimal
    ReadOnly Property SurchargesTotalAdjustments As Decimal
    ReadOnly Property SurchargesTotalTax As Decimal

    ReadOnly Property SurchargesTotalShipping As Decimal
    ReadOnly Property SurchargesTotalCancellationFees As Decimal
    ReadOnly Property SurchargesTotalLineTotals As Decimal

    ''' <summary>
    ''' Payment and balance measures. Deferred payments have a subtotal of their own beside the
    ''' ordinary payment subtotal, and the balance is given both as of today and overall.
    ''' </summary>
    ReadOnly Property OrdersSubTotalPayments As Decimal
    ReadOnly Property OrdersSubTotalDeferredPayments As Decimal
    ReadOnly Property OrdersTotalPayments As Decimal
    ReadOnly Property OrdersTotalInvoicedBalance As Decimal
    ReadOnly Property OrdersTotalRefunds As Decimal
    ReadOnly Property OrdersTotalBalanceAsOfToday As Decimal
    ReadOnly Property OrdersTotalBalance As Decimal

    ReadOnly Property MasterProductsSubTotalPayments As Decimal
    ReadOnly Property MasterProductsSubTotalDeferredPayments As Decimal
    ReadOnly Property MasterProductsTotalPayments As Decimal
    ReadOnly Property MasterProductsTotalInvoicedBalance As Decimal
    ReadOnly Property MasterProductsTotalRefunds As Decimal
    ReadOnly Property MasterProductsTotalBalanceAsOfToday As Decimal
    ReadOnly Property MasterProductsTotalBalance As Decimal

    ReadOnly Property SurchargesSubTotalPayments As Decimal
    ReadOnly Property SurchargesSubTotalDeferredPayments As Decimal
    ReadOnly Property SurchargesTotalPayments As Decimal
    ReadOnly Property SurchargesTotalInvoicedBalance As Decimal
    ReadOnly Property SurchargesTotalRefunds As Decimal
    ReadOnly Property SurchargesTotalBalanceAsOfToday As Decimal
    ReadOnly Property SurchargesTotalBalance As Decimal
    ''' <summary>
    ''' The uninvoiced balances of all three scopes are grouped here at the end, outside each
    ''' scope's balance block.
    ''' </summary>
    ReadOnly Property SurchargesTotalUninvoicedBalance As Decimal
    ReadOnly Property MasterProductsTotalUninvoicedBalance As Decimal
    ReadOnly Property OrdersTotalUninvoicedBalance As Decimal
End Interface
End Namespace

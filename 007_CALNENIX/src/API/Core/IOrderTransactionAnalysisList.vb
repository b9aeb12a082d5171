' Disposable list of IOrderTransactionAnalysis rows with subtotal and total amounts. One Fill
' selects orders by credit, debit or zero balance and by invoiced state. The other selects by
' customer, a FillBy mode, a date range, subsystem, order number and contract ID. Rows come from
' CreateNew and Add, and Reset is also offered.
Imports System.ComponentModel

Namespace API.Core
    <Bindable(True)> _
    <ListBindable(True)> _
    Public Interface IOrderTransactionAnalysisList : Inherits System.Collections.ICollection, System.IDisposable

#Region " Properties "


        Default ReadOnly Property Item(ByVal Index As Integer) As IOrderTransactionAnalysis

        Sub Fill(ByVal CreditBalance As Boolean, ByVal DebitBalance As Boolean, ByVal ZeroBalance As Boolean, ByVal InvoicedOnly As Boolean)

        ''' <summary>
        ''' FromDate, ToDate and ContractId are strings here, while SelectFromDate is a Date and
        ''' each row's ContractId is a Long.
        ''' </summary>
        Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String,
                 ByVal Subsystem As String, ByVal OrderNo As String, ByVal ContractId As String)

        Function Add(ByVal OrderTransactionAnalysis As IOrderTransactionAnalysis) As Integer
        Function CreateNew() As IOrderTransactionAnalysis

        Sub Reset()


        Property SubTotalBilledAmount() As Decimal
        Property SubTotalPaidAmount() As Decimal
        Property SubTotalAdjustment() As Decimal
        Property SubTotalWriteoff() As Decimal

        Property SubTotalRefundAmount() As Decimal
        Property SubTotalScheduledAmount() As Decimal
        ''' <summary>
        ''' Each scheduled amount has a read-only Display twin beside the settable value, at both
        ''' subtotal and total level.
        ''' </summary>
        ReadOnly Property SubTotalScheduledAmountDisplay() As Decimal
        Property SubTotalBalanceAmount() As Decimal
        Property SubTotalUnappliedAmount() As Decimal
        Property SubTotalNetBalanceAmount() As Decimal


        Property TotalBilledAmount() As Decimal
        Property TotalPaidAmount() As Decimal
        Property TotalAdjustment() As Decimal
        Property TotalWriteoff() As Decimal

        Property TotalRefundAmount() As Decimal
        Property TotalScheduledAmount() As Decimal
        ReadOnly Property TotalScheduledAmountDisplay() As Decimal
        Property TotalBalanceAmount() As Decimal
        Property TotalUnappliedAmount() As Decimal
        Property TotalNetBalanceAmount() As Decimal

        Property SelectFromDate() As Date
        ''' <summary>
        ''' Fully qualified type name; it is the same BusinessContext the other lists expose.
        ''' </summary>
        ReadOnly Property BusinessContext As CALNENIX.API.Core.BusinessContext

#End Region

    End Interface

End Namespace

' One order's summary row in a transaction analysis. It holds the order number, date, status,
' currency, batch and PO number, and the bill-to customer. It also holds the amounts in base and
' actual currency, a ship summary list, the invoice, the contract and the containing
' IOrderTransactionAnalysisList.
Imports System.ComponentModel

Namespace API.Core
    <Bindable(True)> _
    <ListBindable(True)> _
    Public Interface IOrderTransactionAnalysis
#Region " Properties "
        ' Master Section
        Property OrderNumber() As String
        Property OrderDate() As Date
        ''' <summary>
        ''' Status is held twice, as an ICode and as a plain string, each settable on its own.
        ''' </summary>
        Property OrderStatusCode() As ICode
        Property OrderStatusCodeString() As String
        Property OrderCurrencyCode() As String
        Property Batch() As String
        Property PONumber() As String

        ' Customer
        Property BillMasterCustomerId() As String
        Property BillSubCustomerId() As Integer
        Property BillLabelName() As String
        Property SubSystem() As String

        ' Amounts in  Base currency
        Property BaseBalanceAmount() As Decimal
        Property BaseBilledAmount() As Decimal
        Property BasePaidAmount() As Decimal
        Property BaseScheduledAmount() As Decimal
        Property BaseRefundAmount() As Decimal
        Property BaseTransferAmount() As Decimal
        Property BaseAdjustment() As Decimal
        Property BaseWriteoff() As Decimal

        ' Amounts in actual currency
        Property ActualBalanceAmount() As Decimal
        ''' <summary>
        ''' Only balance and billed amounts have actual-currency versions; the other amounts exist
        ''' in base only.
        ''' </summary>
        Property ActualBilledAmount() As Decimal

        ' Ship Summary List
        Property OrderDetailShipSummaryViewList() As IBusinessObjectCollection

        'Invoice Number
        Property InvoiceNumber() As String

        'Contract ID
        Property ContractId() As Long
        Property Container() As IOrderTransactionAnalysisList

#End Region

    End Interface

End Namespace

' Declares a read-only view of one order line tied to a receipt. It carries order, invoice,
' customer and amount values and two IARTransactions collections, and none of its members is
' settable.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the AROrderlineSummaryView classes implement.
  ''' </summary>
  Public Interface IAROrderlineSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal here, while IARReceipt methods such as
    ''' AddOrderLineToPayWithReceipt take a line number as Integer. Passing this value on therefore
    ''' needs a conversion.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property OrderDate() As Date
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShortName() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property BaseTotalAmount() As Decimal
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property TransactionDate() As Date
    ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ReceiptAnalysisTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ActualAmount() As Decimal
    ''' <summary>
    ''' ActualAmount is paired with an ICode currency, while BaseAmount has no currency member in
    ''' this view.
    ''' </summary>
    ReadOnly Property ActualCurrencyCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

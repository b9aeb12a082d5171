' Contract for an AR transaction row tied to a reporting job. It has the same order, invoice,
' customer, currency, amount and posting fields as IARTransaction, but names the rate ExchangeRate
' instead of Xrate and has no linked objects or operations.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670ARTransaction classes implement.
  ''' </summary>
  Public Interface IFAR670ARTransaction
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ARTransactionNumber() As Long
    Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal here, unlike the Integer on IARTransaction.
    ''' </summary>
    Property OrderLineNumber() As Decimal
    ''' <summary>
    ''' ReportingJobId is the field this shape adds to the transaction fields, and
    ''' IFAR670ARTransactions.Fill takes it as one of its four keys.
    ''' </summary>
    Property ReportingJobId() As Long
    Property ProductId() As Long
    Property Subsystem() As String
    Property Batch() As String
    Property Application() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property InvoiceNumber() As String
    Property InvoiceDate() As Date
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property ReceiptNumber() As Long
    Property VoucherNumber() As Long
    Property TransactionDate() As Date
    Property TransactionTypeCode() As CALNENIX.API.Core.ICode
    Property ActualCurrencyCode() As String
    Property ActualAmount() As Decimal
    Property BaseAmount() As Decimal
    Property ExchangeRate() As Decimal
    Property ExchangeRateDate() As Date
    Property Comments() As String
    Property PostedFlag() As Boolean
    Property GLTransactionNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Read-only view summarising shipping and fulfilment for one order line. It covers due, invoice
' and fulfil dates and statuses, the ship-to customer and label, billed and balance amounts in
' base and actual forms, and the line's AR transactions.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailShipSummaryView classes implement.
  ''' </summary>
  Public Interface IOrderDetailShipSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The lowercase string, decimal and long here are the same VB keywords as String, Decimal and
    ''' Long.
    ''' </summary>
    ReadOnly Property OrderNumber() As string
    ReadOnly Property OrderLineNumber() As decimal
    ReadOnly Property ProductDescription() As string
    ReadOnly Property OrderQuantity() As long
    ReadOnly Property DueDate() As DateTime
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InvoiceNumber() As string
    ReadOnly Property InvoiceDate() As DateTime
    ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FulfillDate() As DateTime
    ReadOnly Property Batch() As string
    ReadOnly Property PackageProductId() As long
    ReadOnly Property ShipMasterCustomerId() As string
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShipLabelName() As string
    ''' <summary>
    ''' Amounts come in pairs, BaseBilledAmount with ActualBilledAmount and BaseBalanceAmount with
    ''' ActualBalanceAmount, with CurrencyCode given as an ICode.
    ''' </summary>
    ReadOnly Property BaseBalanceAmount() As decimal
    ReadOnly Property BaseBilledAmount() As decimal
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As string
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As string
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are the only settable members; every other member is
    ''' ReadOnly.
    ''' </summary>
    Property OrganizationId() As string
    Property OrganizationUnitId() As string
    ReadOnly Property OrderTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ActualBilledAmount() As decimal
    ReadOnly Property ActualBalanceAmount() As decimal
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

' Read-only view of one order line that combines order, batch, bill-to and ship-to, product,
' invoice, status and amount fields. Every member is ReadOnly, so consumers of this interface can
' inspect a line but cannot edit it through it.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailInfoView classes implement.
  ''' </summary>
  Public Interface IOrderDetailInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property Batch() As String
    ''' <summary>
    ''' Base and actual totals are separate members, and CurrencyCode is an ICode object rather than
    ''' the plain string some sibling types in this namespace use.
    ''' </summary>
    ReadOnly Property BaseTotalAmount() As Decimal
    ReadOnly Property BillToLabelName() As String
    ReadOnly Property ShipToLabelName() As String
    ReadOnly Property Description() As String
    ReadOnly Property OrderDate() As DateTime
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PayPriority() As Decimal
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As DateTime
    ReadOnly Property ProductId() As Long
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ActualTotalAmount() As Decimal
    ''' <summary>
    ''' OrderARTransactions returns a whole transaction collection, not a single value.
    ''' </summary>
    ReadOnly Property OrderARTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property Subsystem() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShortName() As String
  End Interface
End Namespace

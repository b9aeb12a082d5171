' Read-only view of one order line tied to a receipt in an AR batch, joining the receipt number
' and batch with order, line, invoice, product, and bill and ship customer details, plus base and
' actual amounts.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchReceiptOrderView classes implement.
  ''' </summary>
  Public Interface IARBatchReceiptOrderView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property Batch() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal rather than an integer type, so callers should not assume it
    ''' holds whole numbers.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property ProductCode() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property BillLabelName() As String
    ReadOnly Property ShipLabelName() As String
    ReadOnly Property ActualAmount() As Decimal
  End Interface
End Namespace

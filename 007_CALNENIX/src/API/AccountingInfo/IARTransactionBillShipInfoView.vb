' Read-only projection of an AR transaction that adds the bill and ship customer label names
' beside their ids, plus invoice, receipt, base amount and posted flag. It has no setters, and its
' Details property returns the same IARTransactionDetails type that IARTransaction uses.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionBillShipInfoView classes implement.
  ''' </summary>
  Public Interface IARTransactionBillShipInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Batch() As String
    ReadOnly Property ARTransactionNumber() As Long
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is Decimal here but Integer on IARTransaction, so values moved between the
    ''' two need a conversion.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property TransactionTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property InvoiceDate() As Date
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property BillLabelName() As String
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property ShipLabelName() As String
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property TransactionDate() As Date
    ReadOnly Property PostedFlag() As Boolean
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARTransactionDetails
  End Interface
End Namespace

' Read-only row contract naming one order line within a batch, with a Decimal line number, a base
' total, and bill-to and ship-to label names.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderBatchOrderDetailView classes implement.
  ''' </summary>
  Public Interface IOrderBatchOrderDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Batch() As String
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property BaseTotalAmount() As Decimal
    ReadOnly Property BillToLabelName() As String
    ReadOnly Property ShipToLabelName() As String
    ReadOnly Property ShortName() As String
  End Interface
End Namespace

' Contract for a record that links an order line, identified by OrderNumber and a Decimal
' OrderLineNumber, to an award nominee nomination id, with read-only audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAwardNomination classes implement.
  ''' </summary>
  Public Interface IOrderDetailAwardNomination
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property AwardNomineeNominationId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

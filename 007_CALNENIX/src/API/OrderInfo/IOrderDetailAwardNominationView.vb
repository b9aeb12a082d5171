Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailAwardNominationView classes implement.
  ''' </summary>
  Public Interface IOrderDetailAwardNominationView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property AwardNomineeNominationId() As Long
    ReadOnly Property NomineeLastFirstName() As String
  End Interface
End Namespace

Namespace API.Core
  ''' <summary>
  ''' Members that CreditCardPCChargeTransaction implements under this name; ICreditCardPCChargeTransaction inherits it.
  ''' </summary>
  Public Interface IAddTrace
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
  End Interface
End Namespace

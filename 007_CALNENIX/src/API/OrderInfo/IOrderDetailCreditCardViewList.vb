Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCreditCardViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailCreditCardViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

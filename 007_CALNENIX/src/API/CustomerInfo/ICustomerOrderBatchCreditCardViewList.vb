Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerOrderBatchCreditCardViewList classes implement.
  ''' </summary>
  Public Interface ICustomerOrderBatchCreditCardViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

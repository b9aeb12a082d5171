Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestionOptions classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestionOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardReqAnswerViewList classes implement.
  ''' </summary>
  Public Interface ICreditCardReqAnswerViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView) As Integer
  End Interface
End Namespace

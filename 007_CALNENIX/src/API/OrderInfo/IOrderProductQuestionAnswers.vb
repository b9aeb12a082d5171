' Declares the typed collection of question answers, with typed item, add, create and remove
' members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestionAnswers classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestionAnswers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswer
    ''' <summary>
    ''' Fill takes one Long, named for the answer id rather than the question id.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderProductQuestionAnswerId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswer) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswer
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswer)
  End Interface
End Namespace

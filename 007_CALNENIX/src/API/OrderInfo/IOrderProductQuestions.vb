' Declares the typed collection of order product questions, with add, create and remove members.
' Unlike its siblings it declares no typed Item and no Fill, so it has no shadowing indexer or
' Fill overload.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestions classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestion) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderProductQuestion
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderProductQuestion
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderProductQuestion)
  End Interface
End Namespace

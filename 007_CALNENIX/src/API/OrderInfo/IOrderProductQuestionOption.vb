' Declares one option of an order product question: prefix text, sort order, default flag, allowed
' text length and response value, with audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestionOption classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestionOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderProductQuestionOptionId() As Long
    Property OrderProductQuestionId() As Long
    Property PrefixText() As String
    Property SortOrder() As Integer
    Property DefaultFlag() As Boolean
    Property AllowedTextLength() As Long
    Property ResponseValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' This property links back to the question as an object, while OrderProductQuestionId holds
    ''' its raw id.
    ''' </summary>
    ReadOnly Property OrderProductQuestionInfo() As CALNENIX.API.OrderInfo.IOrderProductQuestion
  End Interface
End Namespace

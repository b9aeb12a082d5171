' Declares one answer to an order product question from a customer or fund-raising registrant,
' tied to an order line, with audit fields.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestionAnswer classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestionAnswer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderProductQuestionAnswerId() As Long
    Property OrderProductQuestionId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property FundRaisingEventRegistrantId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property Answer() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' OrderProductQuestionInfo returns the question as an object, while OrderProductQuestionId
    ''' holds its raw id.
    ''' </summary>
    ReadOnly Property OrderProductQuestionInfo() As CALNENIX.API.OrderInfo.IOrderProductQuestion
  End Interface
End Namespace

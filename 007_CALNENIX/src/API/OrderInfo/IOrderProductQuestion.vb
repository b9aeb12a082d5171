' Declares one question attached to an order product or a fund-raising event. It holds sort order,
' description, category and type codes, text, required and active flags, and a start and end date.
' It links by id to a fund-raising function, event, event product and product, exposes each as a
' read-only object, and carries its options and answers as nested collections.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderProductQuestion classes implement.
  ''' </summary>
  Public Interface IOrderProductQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderProductQuestionId() As Long
    Property Subsystem() As String
    Property SortOrder() As Integer
    Property QuestionDescription() As String
    Property QuestionCategoryCode() As CALNENIX.API.Core.ICode
    Property QuestionTypeCode() As CALNENIX.API.Core.ICode
    Property QuestionText() As String
    Property RequiredFlag() As Boolean
    Property StartDate() As Date
    Property EndDate() As Date
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' Each of these four ids has a matching read-only info property below that returns an object
    ''' of the linked type.
    ''' </summary>
    Property FundRaisingEventMasterId() As Long
    Property FundRaisingEventDetailId() As Long
    Property FundRaisingEventProductId() As Long
    Property ProductId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property FundRaisingEventProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderProductQuestionOptions() As CALNENIX.API.OrderInfo.IOrderProductQuestionOptions
    ReadOnly Property OrderProductQuestionAnswers() As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswers
    Property LinkApproach() As CALNENIX.API.Core.ICode
    Property ResponseDataType() As CALNENIX.API.Core.ICode
  End Interface
End Namespace

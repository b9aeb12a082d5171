' Contract for one web survey question, with its description, question text, start and end dates,
' audit fields and its collection of responses.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSurveyQuestion classes implement.
  ''' </summary>
  Public Interface IWebSurveyQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebSurveyQuestionId() As Long
    Property Description() As String
    Property SurveyStartDate() As DateTime
    Property SurveyEndDate() As DateTime
    Property Question() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' ConcurrencyId is a Long here, unlike the String used by cart items.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Responses() As CALNENIX.API.WebInfo.IWebSurveyResponses
  End Interface
End Namespace

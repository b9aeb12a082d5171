' Contract for one response option of a survey question, keyed by the question id and a response
' id, with a label, data, a count and audit fields.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSurveyResponse classes implement.
  ''' </summary>
  Public Interface IWebSurveyResponse
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WebSurveyQuestionId() As Long
    Property ResponseId() As Integer
    Property ResponseLabel() As String
    Property ResponseData() As String
    Property ResponseCount() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

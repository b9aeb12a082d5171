Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSurveyQuestions classes implement.
  ''' </summary>
  Public Interface IWebSurveyQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

' Typed collection contract for a survey question's responses, reached through
' IWebSurveyQuestion.Responses, with element-typed index, add, create and remove members.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSurveyResponses classes implement.
  ''' </summary>
  Public Interface IWebSurveyResponses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSurveyResponse
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSurveyResponse) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSurveyResponse
    Function CreateNew() As CALNENIX.API.WebInfo.IWebSurveyResponse
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSurveyResponse)
  End Interface
End Namespace

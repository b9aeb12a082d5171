' Typed collection contract over the core business-object collection whose members take and return
' IWebSecurityQuestion, so callers can index, add, create and remove security questions without
' casting.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSecurityQuestions classes implement.
  ''' </summary>
  Public Interface IWebSecurityQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSecurityQuestion
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSecurityQuestion) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSecurityQuestion
    Function CreateNew() As CALNENIX.API.WebInfo.IWebSecurityQuestion
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSecurityQuestion)
  End Interface
End Namespace

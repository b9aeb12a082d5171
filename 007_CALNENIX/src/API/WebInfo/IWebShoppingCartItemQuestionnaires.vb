' Typed collection contract for a cart item's questionnaire answers, with element-typed index,
' add, create and remove members layered on the core collection.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemQuestionnaires classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemQuestionnaires
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows makes list(i) return the typed answer, hiding the base collection's
    ''' Item when accessed through this interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaire
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaire) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaire
    Function CreateNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaire
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemQuestionnaire)
  End Interface
End Namespace

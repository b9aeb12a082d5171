' Declares a typed collection of contact views: a default indexer plus Add, AddNew, CreateNew and
' Remove, all typed to IWebCustomerContactView. It declares no Fill of its own.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerContactViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerContactViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so list(i) yields IWebCustomerContactView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerContactView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerContactView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerContactView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerContactView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerContactView)
  End Interface
End Namespace

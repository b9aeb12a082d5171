' Declares a typed collection of customer views: a default indexer and typed Add, AddNew,
' CreateNew and Remove. It declares no Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so list(i) returns IWebCustomerView.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerView)
  End Interface
End Namespace

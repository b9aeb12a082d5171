' Typed collection of order balance views. Its parameters have no ByVal, yet they still pass by
' value. The Shadows indexer returns IWebOrderBalanceView, and Add, AddNew, CreateNew and Remove
' are typed.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebOrderBalanceViewList classes implement.
  ''' </summary>
  Public Interface IWebOrderBalanceViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebOrderBalanceView
    Overloads Function Add(Item As CALNENIX.API.WebInfo.IWebOrderBalanceView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebOrderBalanceView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebOrderBalanceView
    Overloads Sub Remove(Item As CALNENIX.API.WebInfo.IWebOrderBalanceView)
  End Interface
End Namespace

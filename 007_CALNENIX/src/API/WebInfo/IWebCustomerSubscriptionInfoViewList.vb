' Declares a typed collection of subscription lines: a default indexer and typed Add, AddNew,
' CreateNew and Remove. Unlike the membership list, it declares no Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSubscriptionInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerSubscriptionInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows make list(i) return IWebCustomerSubscriptionInfoView and hide any
    ''' inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSubscriptionInfoView)
  End Interface
End Namespace

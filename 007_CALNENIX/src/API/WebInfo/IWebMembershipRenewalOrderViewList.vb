' Collection of renewal order views with typed Add, AddNew, CreateNew and Remove. Unlike its
' sibling lists, it declares no typed Item indexer.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalOrderViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalOrderViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderView)
  End Interface
End Namespace

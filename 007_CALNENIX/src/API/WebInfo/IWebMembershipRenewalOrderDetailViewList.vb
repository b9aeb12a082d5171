' Typed collection of order-line views. The Shadows indexer hides the base collection's Item, so
' reads by index return IWebMembershipRenewalOrderDetailView without a cast. The Overloads members
' add typed Add, AddNew and Remove signatures.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalOrderDetailViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalOrderDetailViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderDetailView)
  End Interface
End Namespace

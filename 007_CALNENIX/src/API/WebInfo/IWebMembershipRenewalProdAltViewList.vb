' Typed collection of alternative membership views. Its Shadows indexer returns
' IWebMembershipRenewalProdAltView, and it declares typed Add, AddNew, CreateNew and Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalProdAltViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalProdAltViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView
    ''' <summary>
    ''' Fill takes two sort values and a Long product id whose types match SortOrder1, SortOrder2
    ''' and ProductId on the element view.
    ''' </summary>
    Overloads Sub Fill(ByVal SortOrder1 As Integer, ByVal SortOrder2 As Decimal, ByVal ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipRenewalProdAltView)
  End Interface
End Namespace

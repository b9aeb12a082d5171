Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalSubProductViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalSubProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.WebInfo.IWebMembershipRenewalSubProductView
  End Interface
End Namespace

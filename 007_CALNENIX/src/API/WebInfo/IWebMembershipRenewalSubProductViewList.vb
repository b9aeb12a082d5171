Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalSubProductViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalSubProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

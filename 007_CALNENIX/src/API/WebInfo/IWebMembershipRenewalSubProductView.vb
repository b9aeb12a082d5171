Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalSubProductView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalSubProductView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

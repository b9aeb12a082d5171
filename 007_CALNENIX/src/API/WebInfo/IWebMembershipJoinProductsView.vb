Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipJoinProductsView classes implement.
  ''' </summary>
  Public Interface IWebMembershipJoinProductsView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

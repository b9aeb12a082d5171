Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalsViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

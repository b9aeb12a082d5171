Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebRenewalListingViewList classes implement.
  ''' </summary>
  Public Interface IWebRenewalListingViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

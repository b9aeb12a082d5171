Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerMeetingInfoView classes implement.
  ''' </summary>
  Public Interface IWebCustomerMeetingInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProductViewList classes implement.
  ''' </summary>
  Public Interface IMeetingProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

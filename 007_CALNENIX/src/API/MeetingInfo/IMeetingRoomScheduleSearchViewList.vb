Namespace API.MeetingInfo
  ''' <summary>
  ''' The list of MeetingRoomScheduleSearchView rows.
  ''' </summary>
  Public Interface IMeetingRoomScheduleSearchViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

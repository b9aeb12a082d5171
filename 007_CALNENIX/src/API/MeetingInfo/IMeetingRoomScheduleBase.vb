Namespace API.MeetingInfo
  ''' <summary>
  ''' Members that MeetingRoomScheduleDetail implements under this name; IMeetingRoomScheduleDetail inherits it.
  ''' </summary>
  Public Interface IMeetingRoomScheduleBase
    ReadOnly Property Room() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
  End Interface
End Namespace

Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleDetails classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail
  End Interface
End Namespace

Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleMasters classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Property RoomReservationDescriptionList() As Hashtable
    Property ProductInfoList() As DataTable
    Function ValidateRoomConflicts() As Boolean
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster
  End Interface
End Namespace

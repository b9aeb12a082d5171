' A typed collection of reservation masters. It also carries shared lookup data, a Hashtable of
' reservation descriptions and a DataTable of product info, plus a ValidateRoomConflicts check
' that returns a Boolean.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleMasters classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMaster
    Property RoomReservationDescriptionList() As Hashtable
    Property ProductInfoList() As DataTable
    Function ValidateRoomConflicts() As Boolean
  End Interface
End Namespace

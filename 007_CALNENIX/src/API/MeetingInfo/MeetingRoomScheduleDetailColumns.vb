Namespace API.MeetingInfo
  ''' <summary>
  ''' Property names of a meeting room schedule detail, as filters and sorts take them.
  ''' </summary>
  Public NotInheritable Class MeetingRoomScheduleDetailColumns
    Public Const FacilityMasterCustomer As String = "FacilityMasterCustomer"
    Public Const FacilitySubCustomer As String = "FacilitySubCustomer"
    Public Const FacilityRoomId As String = "FacilityRoomId"
    Public Const MeetingRoomScheduleDetailId As String = "MeetingRoomScheduleDetailId"
  End Class
End Namespace

Namespace API.MeetingInfo
  ''' <summary>
  ''' Property names of a meeting room cost, as filters and sorts take them.
  ''' </summary>
  Public NotInheritable Class MeetingRoomCostColumns
    Public Const FacilityMasterCustomer As String = "FacilityMasterCustomer"
    Public Const FacilitySubCustomer As String = "FacilitySubCustomer"
    Public Const FacilityRoomId As String = "FacilityRoomId"
    Public Const ConfigurationCode As String = "ConfigurationCode"
    Public Const EffectiveBeginDate As String = "EffectiveBeginDate"
  End Class
End Namespace

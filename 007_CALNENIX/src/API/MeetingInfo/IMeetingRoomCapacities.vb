' A typed collection of meeting room capacities. It narrows the base business-object collection so
' every member takes or returns IMeetingRoomCapacity.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomCapacities classes implement.
  ''' </summary>
  Public Interface IMeetingRoomCapacities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity
    ''' <summary>
    ''' Fill is keyed by four fields that IMeetingRoomCapacity also exposes: the facility master
    ''' customer, the facility sub customer, the room id and the configuration code.
    ''' </summary>
    Overloads Sub Fill(FacilityMasterCustomer As String, FacilitySubCustomer As Integer, FacilityRoomId As String, ConfigurationCode As String)
    Overloads Function Add(Item As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity
    Overloads Sub Remove(Item As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity)
  End Interface
End Namespace

' Describes one meeting room capacity record: the facility customer pair, room and configuration
' it applies to, the capacity number, comments, and read-only audit fields. Through typed
' read-only members it also reaches the room's costs, its schedule masters and details, and the
' facility customer.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomCapacity classes implement.
  ''' </summary>
  Public Interface IMeetingRoomCapacity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ''' <summary>
    ''' ConfigurationCode is held as an ICode, and ConfigurationCodeString at the end of the
    ''' interface is its plain String counterpart.
    ''' </summary>
    Property ConfigurationCode() As CALNENIX.API.Core.ICode
    Property Capacity() As Integer
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Costs() As CALNENIX.API.MeetingInfo.IMeetingRoomCosts
    Property FacilityRoomId() As String
    ReadOnly Property RoomMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    ReadOnly Property RoomDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    Property SessionProductId() As Long
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FacilityLabelName() As String
    Property ConfigurationCodeString() As String
  End Interface
End Namespace

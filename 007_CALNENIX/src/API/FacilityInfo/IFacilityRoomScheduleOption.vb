' Describes one requirement option booked on a meeting room schedule master: Int64 ids,
' requirement code and subcode as ICode, an Int64 quantity, option start and end times, comments
' and read-only audit fields.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityRoomScheduleOption classes implement.
  ''' </summary>
  Public Interface IFacilityRoomScheduleOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityRoomScheduleOptionId() As Int64
    Property MeetingRoomScheduleMasterId() As Int64
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property Quantity() As Int64
    Property OptionStartDate() As DateTime
    Property OptionEndDate() As DateTime
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace

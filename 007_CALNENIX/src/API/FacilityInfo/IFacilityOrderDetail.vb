' Sets out the facility side of an order line: the order number and line, facility customer and
' room, setup and breakdown times beside start and end dates, expected attendance, a configuration
' code, read-only audit fields and the linked meeting room schedule masters.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetail classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Int32
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Int32
    Property FacilityRoomId() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' SetupTime and BreakdownTime are Int32 values, not dates, and the contract names no unit for
    ''' them.
    ''' </summary>
    Property SetupTime() As Int32
    Property StartDate() As Date
    Property EndDate() As Date
    Property BreakdownTime() As Int32
    Property ExpectedAttendance() As Int32
    Property ConfigurationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property MeetingRoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
  End Interface
End Namespace

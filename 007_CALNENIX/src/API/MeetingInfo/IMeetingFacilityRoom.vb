' Describes one room of a facility customer, identified by FacilityMasterCustomer,
' FacilitySubCustomer and FacilityRoomId. It reaches its capacity, cost and schedule collections
' through read-only properties. These are the same three values that
' IMeetingProduct.CreateRoomSchedule takes to book a room.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingFacilityRoom classes implement.
  ''' </summary>
  Public Interface IMeetingFacilityRoom
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property Description() As String
    Property RoomTypeCode() As CALNENIX.API.Core.ICode
    Property Length() As Integer
    Property Width() As Integer
    Property Comments() As String
    ReadOnly Property RoomCapacities() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacities
    ReadOnly Property RoomScheduleDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    ReadOnly Property RoomScheduleMasters() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleMasters
    Property FacilityRoomId() As String
    ''' <summary>
    ''' A read-only Decimal beside the settable Integer Length and Width; the interface alone does
    ''' not define how it is obtained.
    ''' </summary>
    ReadOnly Property RoomSquareArea() As Decimal
    ReadOnly Property RoomCosts() As CALNENIX.API.MeetingInfo.IMeetingRoomCosts
    Property Visible() As Boolean
    Property DefaultSetUpTime() As Integer
    Property DefaultBreakDownTime() As Integer
    Property EnforceConflictCheckFlag() As Boolean
    ''' <summary>
    ''' Both checks take no arguments, so they apply to this room instance only.
    ''' </summary>
    Function IsOrderAssociatedWithRoom() As Boolean
    Function IsProductAssociatedWithRoom() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Describes one scheduled use of a meeting room: facility, start and end dates, product, setup and
' breakdown times, cost, comments and description, plus read-only audit fields. It inherits Room
' from IMeetingRoomScheduleBase and reaches the related product, facility customer, capacity
' record and cost record through typed read-only members.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleDetail classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleDetail
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.MeetingInfo.IMeetingRoomScheduleBase
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ''' <summary>
    ''' StartDate and EndDate are settable Date values, while StartTime and EndTime further down are
    ''' separate read-only Strings.
    ''' </summary>
    Property StartDate() As Date
    Property EndDate() As Date
    Property ProductId() As Long
    Property SetupTime() As Integer
    Property BreakdownTime() As Integer
    Property Cost() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property Comments() As String
    Property Description() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IsRoomAssignmentValid() As Boolean
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property FacilityLabelName() As String
    ReadOnly Property RoomCapacity() As Long
    ReadOnly Property CapacityInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity
    ReadOnly Property CostInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    ReadOnly Property ProductShortName() As String
    ''' <summary>
    ''' HashCode is a settable Integer, the same type as the HashCode argument of one
    ''' IMeetingRoomScheduleMaster.RemoveScheduleDetail overload.
    ''' </summary>
    Property HashCode() As Integer
    Property ParentProductID() As Long
    ReadOnly Property StartTime() As String
    ReadOnly Property EndTime() As String
    Property ConfigurationCode() As CALNENIX.API.Core.ICode
    Property ConfigurationCodeString() As String
    ''' <summary>
    ''' Here FacilityRoomId is an ICode with a String twin in FacilityRoomIdString, while
    ''' IMeetingRoomCapacity and IMeetingRoomCost declare FacilityRoomId as a plain String.
    ''' </summary>
    Property FacilityRoomId() As CALNENIX.API.Core.ICode
    Property FacilityRoomIdString() As String
    Property MeetingRoomScheduleDetailId() As Long
  End Interface
End Namespace

' One room of a product facility, keyed like the facility plus a room id given both as an ICode
' and as a String. It carries read-only audit fields, the room detail, and the room's name,
' length, width and square area, which callers can only read.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductFacilityRoom classes implement.
  ''' </summary>
  Public Interface IFacilityProductFacilityRoom
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property RoomDetail() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
    Property FacilityRoomId() As CALNENIX.API.Core.ICode
    Property FacilityRoomIdString() As String
    ReadOnly Property FacilityRoomName() As String
    ''' <summary>
    ''' Length, width and square area are separate read-only Decimals, so the contract does not
    ''' require the area to equal length times width.
    ''' </summary>
    ReadOnly Property FacilityRoomLength() As Decimal
    ReadOnly Property FacilityRoomWidth() As Decimal
    ReadOnly Property FacilityRoomSquareArea() As Decimal
  End Interface
End Namespace

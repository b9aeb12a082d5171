' Describes one row of a reservation search, and every member is ReadOnly. A row combines the
' master id, ship customer, contact, start and end values, facility, room, reservation status, and
' order line with its line status. The room id and both status codes each appear twice, as an
' ICode and as a String.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleSearchView classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleSearchView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MeetingRoomScheduleMasterId() As Long
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property CustomerName() As String
    ReadOnly Property CustomerLastFirstName() As String
    ReadOnly Property PrimaryContact() As String
    ''' <summary>
    ''' StartDatetime and ReservationStartDate are separate DateTime members, as are EndDatetime and
    ''' ReservationEndDate, so callers must choose the pair they read.
    ''' </summary>
    ReadOnly Property StartDatetime() As DateTime
    ReadOnly Property ReservationStartDate() As DateTime
    ReadOnly Property EndDatetime() As DateTime
    ReadOnly Property ReservationEndDate() As DateTime
    ReadOnly Property FacilityMasterCustomer() As String
    ReadOnly Property FacilitySubCustomer() As Integer
    ReadOnly Property FacilityName() As String
    ReadOnly Property FacilityLastFirstName() As String
    ReadOnly Property FacilityRoomId() As CALNENIX.API.Core.ICode
    ReadOnly Property FacilityRoomIdString() As String
    ReadOnly Property RoomName() As String
    ReadOnly Property RoomReservationStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RoomReservationStatusCodeString() As String
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal here, while IMeetingRoomScheduleMaster declares it as an
    ''' Integer.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LineStatusCodeString() As String
  End Interface
End Namespace

' Detail row contract linking a ReservationId to a product, facility, BlockId, RoomDate and room
' type. Only the added and changed stamps and ConcurrencyId are read-only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationDetail classes implement.
  ''' </summary>
  Public Interface IHotelReservationDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ReservationId() As Long
    Property ProductId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property BlockId() As String
    Property RoomDate() As Date
    ''' <summary>
    ''' RoomTypeCode is a String here, matching the String RoomTypeCode parameter of
    ''' IHotelReservationDetails.Fill.
    ''' </summary>
    Property RoomTypeCode() As String
  End Interface
End Namespace

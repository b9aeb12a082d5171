' Editable per-date room contract keyed by product, facility, BlockId, RoomDate and room type,
' carrying rate, currency, blocked and reserved counts and Nights. Read-only members link it to
' its reservation details, its product and its parent block.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingRoom classes implement.
  ''' </summary>
  Public Interface IHotelBlockingRoom
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property BlockId() As String
    Property RoomDate() As Date
    ''' <summary>
    ''' RoomTypeCode is an ICode here but a String in IHotelReservationDetail and in
    ''' IHotelReservationDetails.Fill, so matching the two needs the code's string form.
    ''' </summary>
    Property RoomTypeCode() As CALNENIX.API.Core.ICode
    Property RoomRate() As Decimal
    Property RoomsBlocked() As Long
    Property RoomsReserved() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ReservationDetails() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails
    ReadOnly Property NumberRemaining() As Integer
    Property Nights() As Integer
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property HotelBlock() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock
  End Interface
End Namespace

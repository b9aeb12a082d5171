' Editable reservation contract keyed by ReservationId and tied to an order number and line. It
' holds name, status, guest and room counts, accessibility and smoking flags, confirmation,
' requests and LastPrintDate, with detail and sharing rows exposed as read-only collections.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationMaster classes implement.
  ''' </summary>
  Public Interface IHotelReservationMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ReservationId shares its name and Long type with IHotelReservationDetail.ReservationId,
    ''' IHotelReservationSharing.ReservationId and the IHotelReservationMasters.Fill parameter.
    ''' </summary>
    Property ReservationId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ReservationName() As String
    Property ReservationStatusCode() As CALNENIX.API.Core.ICode
    Property ReservationStatusDate() As Date
    Property NumberGuests() As Long
    Property HouseAccountFlag() As Boolean
    Property WheelchairAccessFlag() As Boolean
    Property HotelConfirmation() As String
    Property SpecialRequests() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property RoomsRequested() As Long
    Property NonSmokingFlag() As Boolean
    Property LastPrintDate() As Date
    ReadOnly Property Details() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails
    ReadOnly Property Sharings() As CALNENIX.API.MiscellaneousInfo.IHotelReservationSharings
  End Interface
End Namespace

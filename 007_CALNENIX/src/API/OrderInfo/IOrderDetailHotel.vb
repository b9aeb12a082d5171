' Declares the contract for one hotel reservation tied to an order line: guest name and contact
' fields, room block, hotel, stay dates, room, guest count, rate and currency, plus audit stamps
' and a link back to the order detail. AddedOn through ConcurrencyId, OrderDetail,
' HotelReservationURL and HotelReservationFor are ReadOnly, so code holding only this interface
' can read them but never assign them.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailHotel classes implement.
  ''' </summary>
  Public Interface IOrderDetailHotel
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property HotelReservationBridgeId() As String
    Property LastName() As String
    Property NamePrefix() As String
    Property FirstName() As String
    Property MiddleName() As String
    Property Phone() As String
    Property Fax() As String
    Property EmailAddress() As String
    Property Address1() As String
    Property Address2() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property CountryCode() As String
    Property JobTitle() As String
    Property Employer() As String
    Property RoomBlockId() As Decimal
    Property HotelReservationId() As String
    Property HotelName() As String
    ''' <summary>
    ''' ReservationStartDate and ReservationEndDate are plain, separately settable Date values; the
    ''' interface puts no ordering rule between them.
    ''' </summary>
    Property ReservationStartDate() As Date
    Property ReservationEndDate() As Date
    Property RoomDescription() As String
    Property NumberOfGuests() As Integer
    Property RoomRate() As Decimal
    Property CurrencyCode() As String
    Property ErrorDescription() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property RegistrantTypeCode() As String
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property HotelReservationURL() As String
    Property RegistrantType() As String
    ReadOnly Property HotelReservationFor() As String
    Property HotelReservationStatus() As String
  End Interface
End Namespace

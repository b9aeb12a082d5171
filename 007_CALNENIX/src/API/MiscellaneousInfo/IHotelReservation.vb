' Editable reservation request contract identified by HotelReservationId. It records facility,
' room type, arrival, departure and request dates, group and customer ids, requested rooms, CC
' fields, comments and notification data. Detail rows are reached through a read-only Details
' collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservation classes implement.
  ''' </summary>
  Public Interface IHotelReservation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property HotelReservationId() As Long
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property RoomTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' ArrivalDate and DepartureDate are independent settable Dates, and nothing in the interface
    ''' requires departure to follow arrival.
    ''' </summary>
    Property ArrivalDate() As Date
    Property DepartureDate() As Date
    Property RequestDate() As Date
    Property GroupNumber() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RequestedRooms() As Integer
    Property CCName() As String
    Property CCReference() As String
    Property CCExpirationDate() As Date
    Property Comments() As String
    Property NotificationDate() As Date
    Property NotificationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetails
  End Interface
End Namespace

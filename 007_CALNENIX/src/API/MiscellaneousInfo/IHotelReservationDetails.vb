' Collection contract for IHotelReservationDetail rows, with a typed indexer, Add, AddNew,
' CreateNew, Remove and a seven-key Fill. It is returned by IHotelReservation.Details,
' IHotelReservationMaster.Details and IHotelBlockingRoom.ReservationDetails.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationDetails classes implement.
  ''' </summary>
  Public Interface IHotelReservationDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail
    ''' <summary>
    ''' The seven parameters mirror every settable IHotelReservationDetail property, in the same
    ''' order and with the same types.
    ''' </summary>
    Overloads Sub Fill(ByVal ReservationId As Long, ByVal ProductId As Long, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer, ByVal BlockId As String, ByVal RoomDate As Date, ByVal RoomTypeCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationDetail)
  End Interface
End Namespace

' Collection contract for IHotelReservationMaster records with a typed indexer, Add, AddNew,
' CreateNew, Remove and a Fill taking one ReservationId.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationMasters classes implement.
  ''' </summary>
  Public Interface IHotelReservationMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster
    ''' <summary>
    ''' Fill takes only a Long ReservationId, matching IHotelReservationMaster.ReservationId in name
    ''' and type.
    ''' </summary>
    Overloads Sub Fill(ByVal ReservationId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelReservationMaster)
  End Interface
End Namespace

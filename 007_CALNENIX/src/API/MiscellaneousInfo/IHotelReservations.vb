Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservations classes implement.
  ''' </summary>
  Public Interface IHotelReservations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelReservationSharings classes implement.
  ''' </summary>
  Public Interface IHotelReservationSharings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

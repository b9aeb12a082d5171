' Collection contract for IHotelBlockingRoom entries, returned by IHotelBlockingBlock.Rooms, with
' a shadowed typed indexer and typed Add, AddNew, CreateNew and Remove but no Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingRooms classes implement.
  ''' </summary>
  Public Interface IHotelBlockingRooms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so callers get IHotelBlockingRoom without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRoom)
  End Interface
End Namespace

' Editable block contract keyed by product, facility master and sub customer, and BlockId. Its
' rooms are exposed as a read-only IHotelBlockingRooms collection.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingBlock classes implement.
  ''' </summary>
  Public Interface IHotelBlockingBlock
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 and Int32 are the same types as the Long and Integer used for these keys in
    ''' IHotelBlockingMaster and IHotelBlockingRoom.
    ''' </summary>
    Property ProductId() As Int64
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Int32
    Property BlockId() As String
    Property BlockTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property AvailableToWebFlag() As Boolean
    Property BlockExpirationDate() As Date
    ReadOnly Property Rooms() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingRooms
  End Interface
End Namespace

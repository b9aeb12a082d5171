' Typed collection of hotel room types, narrowing the base indexer, add and remove members.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacilityHotelRoomTypes classes implement.
  ''' </summary>
  Public Interface ICustomerFacilityHotelRoomTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType
    ''' <summary>
    ''' Unlike most collections here, this one declares neither Fill nor CreateNew. Among its own
    ''' members, AddNew is the one that returns a fresh typed item.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerFacilityHotelRoomType)
  End Interface
End Namespace

' Typed collection of room schedule options with Add, AddNew, CreateNew and Remove. It declares no
' typed indexer.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityRoomScheduleOptions classes implement.
  ''' </summary>
  Public Interface IFacilityRoomScheduleOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add returns an Integer, and Overloads keeps these members beside any inherited ones of the
    ''' same name.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOption)
  End Interface
End Namespace

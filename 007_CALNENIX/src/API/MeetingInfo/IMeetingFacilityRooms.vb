' Declares typed Add, AddNew, CreateNew and Remove for IMeetingFacilityRoom items. No typed Item
' or Fill is declared, so indexing and loading come only from IBusinessObjectCollection.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingFacilityRooms classes implement.
  ''' </summary>
  Public Interface IMeetingFacilityRooms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom)
  End Interface
End Namespace

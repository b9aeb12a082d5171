' A typed collection of meeting room costs. Item shadows the base indexer with one typed to
' IMeetingRoomCost, and Add, AddNew and Remove are declared as typed overloads of the base
' collection's members.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomCosts classes implement.
  ''' </summary>
  Public Interface IMeetingRoomCosts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRoomCost) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRoomCost)
  End Interface
End Namespace

Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityRoomScheduleFoods classes implement.
  ''' </summary>
  Public Interface IFacilityRoomScheduleFoods
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFood
  End Interface
End Namespace

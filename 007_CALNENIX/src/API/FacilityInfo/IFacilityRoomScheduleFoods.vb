Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityRoomScheduleFoods classes implement.
  ''' </summary>
  Public Interface IFacilityRoomScheduleFoods
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

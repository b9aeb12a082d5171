Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductFacilityRooms classes implement.
  ''' </summary>
  Public Interface IFacilityProductFacilityRooms
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

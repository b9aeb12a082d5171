' Typed collection of product facilities with a Shadows indexer and typed Add, AddNew, CreateNew
' and Remove.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductFacilities classes implement.
  ''' </summary>
  Public Interface IFacilityProductFacilities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited Item, so an Integer index returns an IFacilityProductFacility
    ''' without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityProductFacility
    Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityProductFacility) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityProductFacility
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityProductFacility
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityProductFacility)
  End Interface
End Namespace

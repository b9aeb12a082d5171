' Typed collection contract for facility view items, built on the core business-object collection,
' with typed indexing, adding, creating and removing.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityViewList classes implement.
  ''' </summary>
  Public Interface IFacilityViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited default indexer, so index lookups return IFacilityView directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityView
    Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityView
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityView)
  End Interface
End Namespace

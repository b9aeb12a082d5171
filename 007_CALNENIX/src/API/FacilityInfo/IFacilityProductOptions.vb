' Typed collection of product options with a Shadows indexer and typed Add, AddNew, CreateNew and
' Remove.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityProductOptions classes implement.
  ''' </summary>
  Public Interface IFacilityProductOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Indexing by Integer returns IFacilityProductOption directly, and parameters without ByVal
    ''' are passed by value.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityProductOption
    Overloads Function Add(Item As CALNENIX.API.FacilityInfo.IFacilityProductOption) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityProductOption
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityProductOption
    Overloads Sub Remove(Item As CALNENIX.API.FacilityInfo.IFacilityProductOption)
  End Interface
End Namespace

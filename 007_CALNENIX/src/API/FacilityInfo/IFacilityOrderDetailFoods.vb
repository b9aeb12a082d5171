' Typed food detail collection: Add returns an Integer, with AddNew and CreateNew alongside. No
' typed Remove or indexer is declared.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetailFoods classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetailFoods
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetailFood) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailFood
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailFood
  End Interface
End Namespace

Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetails classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetail
    Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetail)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityOrderDetail
  End Interface
End Namespace

Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetailOptions classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetailOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

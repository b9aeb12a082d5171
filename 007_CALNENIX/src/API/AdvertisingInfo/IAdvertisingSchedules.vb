Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingSchedules classes implement.
  ''' </summary>
  Public Interface IAdvertisingSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule
  End Interface
End Namespace

Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingSchedule classes implement.
  ''' </summary>
  Public Interface IAdvertisingSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property DetailYears() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears
  End Interface
End Namespace

Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingScheduleSetupList classes implement.
  ''' </summary>
  Public Interface IReportingScheduleSetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

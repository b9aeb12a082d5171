Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingRunDates classes implement.
  ''' </summary>
  Public Interface IReportingRunDates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

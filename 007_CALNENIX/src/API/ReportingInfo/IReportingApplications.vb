Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplications classes implement.
  ''' </summary>
  Public Interface IReportingApplications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.ReportingInfo.IReportingApplication) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplication
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplication
    Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingApplication)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplication
  End Interface
End Namespace

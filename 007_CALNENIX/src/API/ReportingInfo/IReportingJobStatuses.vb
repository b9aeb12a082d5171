' Declares the typed collection contract for IReportingJobStatus items over
' IBusinessObjectCollection, and IReportingJob.Statuses returns this type.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobStatuses classes implement.
  ''' </summary>
  Public Interface IReportingJobStatuses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write statuses(i), and Shadows hides any inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobStatus
    Overloads Function Add(Item As CALNENIX.API.ReportingInfo.IReportingJobStatus) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobStatus
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobStatus
    Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingJobStatus)
  End Interface
End Namespace

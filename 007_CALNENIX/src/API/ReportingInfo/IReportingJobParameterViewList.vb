' Declares the typed collection contract for IReportingJobParameterView items over
' IBusinessObjectCollection, and IReportingJob.SortedParameters returns this type.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobParameterViewList classes implement.
  ''' </summary>
  Public Interface IReportingJobParameterViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i), with Shadows hiding any inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobParameterView
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameterView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobParameterView
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobParameterView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameterView)
  End Interface
End Namespace

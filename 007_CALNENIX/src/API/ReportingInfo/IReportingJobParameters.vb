' Declares the typed collection contract for IReportingJobParameter items over
' IBusinessObjectCollection, and IReportingJob.Parameters returns this type.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobParameters classes implement.
  ''' </summary>
  Public Interface IReportingJobParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobParameter
    ''' <summary>
    ''' Fill takes ReportingJobId as a Long and ParameterName as a String, the same types as the
    ''' element's properties of those names.
    ''' </summary>
    Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal ParameterName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameter) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobParameter
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobParameter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobParameter)
  End Interface
End Namespace

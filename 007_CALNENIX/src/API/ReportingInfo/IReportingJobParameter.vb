Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobParameter classes implement.
  ''' </summary>
  Public Interface IReportingJobParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ReportingJobId() As Long
    Property ParameterName() As String
    Property ParameterValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
  End Interface
End Namespace

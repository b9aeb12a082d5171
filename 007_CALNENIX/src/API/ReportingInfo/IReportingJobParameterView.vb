' Exposes a read-only view of one job parameter, holding the same fields as IReportingJobParameter
' plus a DisplayOrder.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobParameterView classes implement.
  ''' </summary>
  Public Interface IReportingJobParameterView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReportingJobId() As Long
    ReadOnly Property ParameterName() As String
    ReadOnly Property ParameterValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ''' <summary>
    ''' DisplayOrder is the one field that the settable parameter lacks.
    ''' </summary>
    ReadOnly Property DisplayOrder() As Integer
  End Interface
End Namespace

Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserParameters classes implement.
  ''' </summary>
  Public Interface IReportingUserParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function GetProcessedListSQL(SQLString As String) As String
  End Interface
End Namespace

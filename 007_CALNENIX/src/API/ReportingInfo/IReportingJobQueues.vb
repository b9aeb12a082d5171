' Declares the typed collection contract for IReportingJobQueue items over
' IBusinessObjectCollection.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobQueues classes implement.
  ''' </summary>
  Public Interface IReportingJobQueues
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobQueue
    ''' <summary>
    ''' Fill takes a single JobQueue string, a name it shares with the element's JobQueue property,
    ''' and Overloads keeps any inherited Fill callable.
    ''' </summary>
    Overloads Sub Fill(ByVal JobQueue As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobQueue) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobQueue
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobQueue
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobQueue)
  End Interface
End Namespace

' Declares the typed collection contract for IReportingJobFile items over
' IBusinessObjectCollection, with no Fill of its own.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingJobFiles classes implement.
  ''' </summary>
  Public Interface IReportingJobFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write files(i), and Shadows hides any inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingJobFile
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingJobFile
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingJobFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingJobFile)
  End Interface
End Namespace

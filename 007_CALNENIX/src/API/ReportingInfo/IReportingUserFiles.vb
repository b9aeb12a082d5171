' Typed collection of IReportingUserFile items with indexing, add, create and remove members;
' unlike IReportingUserFileBases it declares no Fill.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserFiles classes implement.
  ''' </summary>
  Public Interface IReportingUserFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes this the indexer, so files(0) returns the first item typed as
    ''' IReportingUserFile.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserFile
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserFile
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserFile
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserFile)
  End Interface
End Namespace

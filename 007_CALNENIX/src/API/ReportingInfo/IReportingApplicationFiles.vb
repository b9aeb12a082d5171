' Declares the typed collection contract for IReportingApplicationFile items over
' IBusinessObjectCollection.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationFiles classes implement.
  ''' </summary>
  Public Interface IReportingApplicationFiles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationFile
    ''' <summary>
    ''' Fill takes Application and FileSeq, with the same names and types as the element's
    ''' Application and FileSeq properties, and Overloads keeps any inherited Fill callable.
    ''' </summary>
    Overloads Sub Fill(Application As String, FileSeq As Integer)
    Overloads Function Add(Item As CALNENIX.API.ReportingInfo.IReportingApplicationFile) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFile
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFile
    Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingApplicationFile)
  End Interface
End Namespace

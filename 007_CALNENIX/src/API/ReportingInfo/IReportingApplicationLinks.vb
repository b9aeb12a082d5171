' Declares the typed collection contract for IReportingApplicationLink items over
' IBusinessObjectCollection.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationLinks classes implement.
  ''' </summary>
  Public Interface IReportingApplicationLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationLink
    ''' <summary>
    ''' Fill takes ReportId and Application, the two string properties the link element also
    ''' carries, in that same order, and Overloads keeps any inherited Fill callable.
    ''' </summary>
    Overloads Sub Fill(ByVal ReportId As String, ByVal Application As String)
    Overloads Function Add(Item As CALNENIX.API.ReportingInfo.IReportingApplicationLink) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationLink
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationLink
    Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingApplicationLink)
  End Interface
End Namespace

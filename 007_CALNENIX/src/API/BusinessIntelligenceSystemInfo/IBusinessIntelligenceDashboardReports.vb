' Declares a typed collection of dashboard reports with a shadowed indexer, a Fill, and typed add,
' create and remove members over the general business object collection.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDashboardReports classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDashboardReports
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport
    ''' <summary>
    ''' Fill takes all four key parts as strings, including the persona code, although each item
    ''' exposes PersonaCode as an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal PersonaCode As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ReportName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport)
  End Interface
End Namespace

' Typed collection of IReportingUserSetup items, the setup form that carries organization fields
' and child collections.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserSetupList classes implement.
  ''' </summary>
  Public Interface IReportingUserSetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserSetup
    ''' <summary>
    ''' Fill takes four Strings, adding OrganizationId and OrganizationUnitId to the Application and
    ''' SetupCode used by IReportingUserSetupBases.Fill.
    ''' </summary>
    Overloads Sub Fill(ByVal Application As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal SetupCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetup) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserSetup
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserSetup
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetup)
  End Interface
End Namespace

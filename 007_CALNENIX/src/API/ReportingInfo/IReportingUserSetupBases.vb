' Typed collection of IReportingUserSetupBase items; Fill takes Application and SetupCode as
' Strings, matching the item's Application and SetupCodeString.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingUserSetupBases classes implement.
  ''' </summary>
  Public Interface IReportingUserSetupBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingUserSetupBase
    ''' <summary>
    ''' Application has no ByVal, but Visual Basic passes parameters ByVal by default, so it is
    ''' passed the same way as SetupCode.
    ''' </summary>
    Overloads Sub Fill(Application As String, ByVal SetupCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetupBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingUserSetupBase
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingUserSetupBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingUserSetupBase)
  End Interface
End Namespace

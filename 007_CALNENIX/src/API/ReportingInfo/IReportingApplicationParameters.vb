' Declares a narrower typed collection for IReportingApplicationParameter, with a typed Item,
' AddNew and CreateNew but no typed Add, Remove or Fill.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationParameters classes implement.
  ''' </summary>
  Public Interface IReportingApplicationParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationParameter
    ''' <summary>
    ''' Overloads keeps any inherited AddNew callable.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationParameter
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationParameter
  End Interface
End Namespace

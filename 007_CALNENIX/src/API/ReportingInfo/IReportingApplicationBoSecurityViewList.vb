' Declares the typed collection contract for IReportingApplicationBoSecurityView items over
' IBusinessObjectCollection, and unlike most sibling lists it declares no typed Item of its own.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationBoSecurityViewList classes implement.
  ''' </summary>
  Public Interface IReportingApplicationBoSecurityViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Overloads keeps any base Add callable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView)
  End Interface
End Namespace

' Declares the typed collection contract for IReportingApplicationFileUserGroupPrivilegeView rows
' over IBusinessObjectCollection. Although the elements expose only read-only properties, the list
' still declares Add, AddNew, CreateNew and Remove.
Namespace API.ReportingInfo
  ''' <summary>
  ''' The members that the ReportingApplicationFileUserGroupPrivilegeViewList classes implement.
  ''' </summary>
  Public Interface IReportingApplicationFileUserGroupPrivilegeViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i), and Shadows hides any inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView
    Overloads Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView) As Integer
    Overloads Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView
    Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView)
  End Interface
End Namespace

' Typed collection contract for IApplicationOrganizationUnitBroadcast items, filled by
' organization and unit. The explicit ByVal on each parameter matches the VB.NET default and
' changes nothing.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitBroadcasts classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitBroadcasts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcast
    ''' <summary>
    ''' Both Fill keys are Strings, so passing them in swapped order still compiles without error.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcast) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcast
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcast
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcast)
  End Interface
End Namespace

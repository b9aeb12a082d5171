' Typed collection contract for IApplicationOrganization items, filled by a single organization
' id. ResetOrganizationUnits is its one operation beyond the usual collection members.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizations classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows gives callers that hold this interface the typed element instead of the base
    ''' collection's type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    Overloads Sub Fill(ByVal OrganizationId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganization) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationOrganization)
    Sub ResetOrganizationUnits()
  End Interface
End Namespace

Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitBroadcast classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitBroadcast
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FaxCoverSheet() As String
    Property FaxGlobalHeader() As String
  End Interface
End Namespace

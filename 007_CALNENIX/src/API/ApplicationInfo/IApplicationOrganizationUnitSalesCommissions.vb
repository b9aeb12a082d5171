Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitSalesCommissions classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitSalesCommissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

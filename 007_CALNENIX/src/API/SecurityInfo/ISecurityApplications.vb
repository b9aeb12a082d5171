Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityApplications classes implement.
  ''' </summary>
  Public Interface ISecurityApplications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

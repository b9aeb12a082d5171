Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterCommentes classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterCommentes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

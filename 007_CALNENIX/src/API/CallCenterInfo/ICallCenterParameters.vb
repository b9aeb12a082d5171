Namespace API.CallCenterInfo
  ''' <summary>
  ''' The members that the CallCenterParameters classes implement.
  ''' </summary>
  Public Interface ICallCenterParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

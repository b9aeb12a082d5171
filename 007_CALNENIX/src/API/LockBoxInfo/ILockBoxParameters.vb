Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxParameters classes implement.
  ''' </summary>
  Public Interface ILockBoxParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

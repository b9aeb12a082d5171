Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingDetails classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCalls classes implement.
  ''' </summary>
  Public Interface IAbstractCalls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

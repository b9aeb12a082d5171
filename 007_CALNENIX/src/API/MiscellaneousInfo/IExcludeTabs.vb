Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ExcludeTabs classes implement.
  ''' </summary>
  Public Interface IExcludeTabs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

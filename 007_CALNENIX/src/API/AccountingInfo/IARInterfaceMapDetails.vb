Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARInterfaceMapDetails classes implement.
  ''' </summary>
  Public Interface IARInterfaceMapDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

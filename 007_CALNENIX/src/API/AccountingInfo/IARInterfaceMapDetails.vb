Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARInterfaceMapDetails classes implement.
  ''' </summary>
  Public Interface IARInterfaceMapDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARInterfaceMapDetail
  End Interface
End Namespace

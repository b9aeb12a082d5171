Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityTextList classes implement.
  ''' </summary>
  Public Interface ICustomerActivityTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivityText
  End Interface
End Namespace

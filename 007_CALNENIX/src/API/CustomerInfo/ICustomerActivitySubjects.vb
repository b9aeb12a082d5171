Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivitySubjects classes implement.
  ''' </summary>
  Public Interface ICustomerActivitySubjects
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivitySubject
  End Interface
End Namespace

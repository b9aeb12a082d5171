Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityText classes implement.
  ''' </summary>
  Public Interface ICustomerActivityText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerActivityId() As Long
    Property ActivityText() As String
  End Interface
End Namespace

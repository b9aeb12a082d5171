Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivityOutlookMsg classes implement.
  ''' </summary>
  Public Interface ICustomerActivityOutlookMsg
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

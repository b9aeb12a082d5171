Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSocialScores classes implement.
  ''' </summary>
  Public Interface ICustomerSocialScores
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerScoreInfoList classes implement.
  ''' </summary>
  Public Interface ICustomerScoreInfoList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

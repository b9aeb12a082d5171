Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardCustomerActivitiesViewList classes implement.
  ''' </summary>
  Public Interface IAwardCustomerActivitiesViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealActivities classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

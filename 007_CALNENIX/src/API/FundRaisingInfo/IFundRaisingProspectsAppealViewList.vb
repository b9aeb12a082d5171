Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectsAppealViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectsAppealViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

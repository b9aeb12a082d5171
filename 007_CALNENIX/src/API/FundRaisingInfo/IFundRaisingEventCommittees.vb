Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCommittees classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCommittees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

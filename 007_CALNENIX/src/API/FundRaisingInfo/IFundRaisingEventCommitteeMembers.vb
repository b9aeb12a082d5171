Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCommitteeMembers classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCommitteeMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

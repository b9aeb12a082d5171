Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventAccounts classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

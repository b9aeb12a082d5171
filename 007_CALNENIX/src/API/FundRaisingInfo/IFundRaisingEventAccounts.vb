Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventAccounts classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventAccounts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccount
  End Interface
End Namespace

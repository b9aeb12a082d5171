' Collection of fund-raising credits with a typed indexer and three read-only Double totals,
' covering hard credits, soft credits and all credits.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCredits classes implement.
  ''' </summary>
  Public Interface IFundRaisingCredits
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ReadOnly Property TotalHardCredits() As Double
    ReadOnly Property TotalSoftCredits() As Double
    ReadOnly Property TotalCredits() As Double
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCredit
  End Interface
End Namespace

Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementHistories classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

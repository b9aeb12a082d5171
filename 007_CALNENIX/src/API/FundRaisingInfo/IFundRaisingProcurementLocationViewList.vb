Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementLocationViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementLocationViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

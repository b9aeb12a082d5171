Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementLocationView classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementLocationView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementLocation classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementLocation
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace

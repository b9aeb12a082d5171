Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDefaultMaps classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDefaultMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

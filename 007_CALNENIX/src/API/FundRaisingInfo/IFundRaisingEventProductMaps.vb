Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProductMaps classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProductMaps
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
  End Interface
End Namespace

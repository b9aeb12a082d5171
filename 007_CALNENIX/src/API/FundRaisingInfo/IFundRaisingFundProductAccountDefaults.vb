' Typed collection of IFundRaisingFundProductAccountDefault items whose item methods are narrowed
' to that type. It declares no Fill and no typed indexer, so any loading or indexing goes through
' base collection members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundProductAccountDefaults classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundProductAccountDefaults
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault)
  End Interface
End Namespace

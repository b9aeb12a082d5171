' Typed collection of prizes that narrows the base collection's indexer and add, create and remove
' members to IFundRaisingEventPrize, and adds a Fill by prize id.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrizes classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrizes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base Item indexer, so access through this interface returns
    ''' IFundRaisingEventPrize without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize
    Overloads Sub Fill(ByVal FundRaisingEventPrizeId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)
  End Interface
End Namespace

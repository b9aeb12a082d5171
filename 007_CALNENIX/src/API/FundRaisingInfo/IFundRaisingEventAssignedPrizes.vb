' Typed collection contract for assigned prizes. It has a Fill overload that takes a Long id, a
' typed indexer, and typed add, create and remove members.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventAssignedPrizes classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventAssignedPrizes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAssignedPrize
    Overloads Sub Fill(FundRaisingEventAssignedPrizeId As Long)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAssignedPrize) As Integer
    ''' <summary>
    ''' AddNew and CreateNew have identical signatures, so their difference is left to the
    ''' implementer.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAssignedPrize
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAssignedPrize
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAssignedPrize)
  End Interface
End Namespace

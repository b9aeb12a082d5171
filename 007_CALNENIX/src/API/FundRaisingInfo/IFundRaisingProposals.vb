' Declares the typed collection contract for proposals; unlike several sibling collections, it
' declares no Fill overload.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProposals classes implement.
  ''' </summary>
  Public Interface IFundRaisingProposals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing returns IFundRaisingProposal.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProposal)
  End Interface
End Namespace

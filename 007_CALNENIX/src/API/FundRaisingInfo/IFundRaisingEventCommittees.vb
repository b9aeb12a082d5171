Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCommittees classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCommittees
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommittee
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommittee
  End Interface
End Namespace

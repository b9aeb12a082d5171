Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeNominations classes implement.
  ''' </summary>
  Public Interface ICommitteeNominations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeNomination
  End Interface
End Namespace

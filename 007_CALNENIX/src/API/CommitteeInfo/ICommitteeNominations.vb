Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeNominations classes implement.
  ''' </summary>
  Public Interface ICommitteeNominations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

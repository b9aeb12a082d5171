Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeMemberListViewList classes implement.
  ''' </summary>
  Public Interface ICommitteeMemberListViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace

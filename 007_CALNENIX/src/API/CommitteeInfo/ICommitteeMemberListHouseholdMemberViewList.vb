' Declares the typed collection of ICommitteeMemberListHouseholdMemberView rows. Although each row
' is read-only, the collection still offers add, create and remove.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeMemberListHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICommitteeMemberListHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters without ByVal are passed by value, VB's default, so these signatures match the
    ''' ByVal forms used elsewhere.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView
    Overloads Function Add(Item As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView
    Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView
    Overloads Sub Remove(Item As CALNENIX.API.CommitteeInfo.ICommitteeMemberListHouseholdMemberView)
  End Interface
End Namespace

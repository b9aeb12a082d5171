' Declares the typed collection of ICommitteeMember items, the type that
' ICommitteeNomination.CommitteeMembers returns.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeMembers classes implement.
  ''' </summary>
  Public Interface ICommitteeMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeMember
    ''' <summary>
    ''' Fill takes a single Long, the same type as ICommitteeMember.CommitteeMemberId; Add below
    ''' returns Int32, identical to Integer.
    ''' </summary>
    Overloads Sub Fill(ByVal CommitteeMemberId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeMember) As Int32
    Overloads Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeMember
    Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeMember
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeMember)
  End Interface
End Namespace

' Typed collection of scorings, the type returned by
' IAbstractSubmissionReviewer.AbstractSubmissionScorings, with a shadowing Item indexer and typed
' add and remove members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionScorings classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionScorings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionScoring
    ''' <summary>
    ''' The Fill overload declared here takes an AbstractSubmissionScoringId rather than the
    ''' submission id or the reviewer id.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractSubmissionScoringId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionScoring) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionScoring
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionScoring
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionScoring)
  End Interface
End Namespace

' Declares a typed collection of reviewer scorings over the general business object collection.
' Its indexer is shadowed to return IAwardReviewerScoring, and its add, create and remove members
' are typed to the same item.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardReviewerScorings classes implement.
  ''' </summary>
  Public Interface IAwardReviewerScorings
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardReviewerScoring
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardReviewerScoring) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardReviewerScoring
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardReviewerScoring
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardReviewerScoring)
  End Interface
End Namespace

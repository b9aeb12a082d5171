' Declares a typed collection of award program reviewers on top of the general business object
' collection. It replaces the base indexer with one that returns IAwardProgramReviewer, and it
' types the add, create and remove members to that item.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramReviewers classes implement.
  ''' </summary>
  Public Interface IAwardProgramReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardProgramReviewer
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramReviewer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramReviewer
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramReviewer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardProgramReviewer)
  End Interface
End Namespace

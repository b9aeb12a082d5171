' Typed collection of reviewer view rows over IBusinessObjectCollection, with Add, AddNew and
' Remove overloaded to take or return IAwardNomineeReviewerView, and CreateNew also returning a
' new row.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeReviewerViewList classes implement.
  ''' </summary>
  Public Interface IAwardNomineeReviewerViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so indexing through this interface yields the
    ''' typed view row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewerView)
  End Interface
End Namespace

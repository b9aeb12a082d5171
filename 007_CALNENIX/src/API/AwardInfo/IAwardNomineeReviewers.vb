' Typed collection of nominee reviewer assignments with a typed indexer, typed Add, AddNew,
' CreateNew and Remove, and a Fill overload keyed by a single id.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeReviewers classes implement.
  ''' </summary>
  Public Interface IAwardNomineeReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNomineeReviewer
    ''' <summary>
    ''' Overloads adds this Long-keyed Fill beside any inherited Fill members instead of hiding
    ''' them.
    ''' </summary>
    Overloads Sub Fill(ByVal AwardNomineeReviewerId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewer
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeReviewer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeReviewer)
  End Interface
End Namespace

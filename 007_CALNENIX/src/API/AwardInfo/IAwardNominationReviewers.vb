' Collection contract for IAwardNominationReviewer items on IBusinessObjectCollection, whose Fill
' takes one Long AwardNominationReviewerId. The default indexer, Add, AddNew, CreateNew and Remove
' are redeclared with the reviewer type, so callers need no casts.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominationReviewers classes implement.
  ''' </summary>
  Public Interface IAwardNominationReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(AwardNominationReviewerId As Long)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNominationReviewer
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewer
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewer)
  End Interface
End Namespace

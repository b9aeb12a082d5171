' Read-only view of a reviewer's nomination, giving the nominee reviewer, nomination, award and
' nominee ids, the nominator's last-first name, a read flag and the nomination date. Only
' NominationReviewerId can be set.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominationReviewerView classes implement.
  ''' </summary>
  Public Interface IAwardNominationReviewerView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property NomineeReviewerId() As Long
    ReadOnly Property NominationId() As Long
    ReadOnly Property NominatorLastFirstName() As String
    ReadOnly Property NominationMarkedAsReadFlag() As Boolean
    ReadOnly Property AwardId() As Long
    Property NominationReviewerId() As Long
    ReadOnly Property NomineeId() As Long
    ReadOnly Property NominationDate() As DateTime
  End Interface
End Namespace

' Contract for a nomination reviewer link on IBusinessObject, with Long ids for the nominee
' reviewer, the nomination and this record itself. It carries a marked-as-read flag and read-only
' audit stamps, whose concurrency id is an Integer rather than a Long.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNominationReviewer classes implement.
  ''' </summary>
  Public Interface IAwardNominationReviewer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardNomineeReviewerId() As Long
    Property AwardNomineeNominationId() As Long
    Property MarkedAsReadFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Integer
    Property AwardNominationReviewerId() As Long
  End Interface
End Namespace

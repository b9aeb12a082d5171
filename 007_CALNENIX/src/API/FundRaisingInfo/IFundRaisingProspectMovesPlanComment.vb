' Declares one comment on a prospect moves plan, identified by the plan id plus a sequence number.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanComment classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanComment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProspectMovesPlanId() As Long
    ''' <summary>
    ''' This plan id and sequence pair matches the two arguments of Fill on the comments collection.
    ''' </summary>
    Property CommentSeq() As Long
    Property Comments() As String
    Property CommentDate() As Date
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace

' Declares the typed collection contract for moves plan comments, so its members deal in
' IFundRaisingProspectMovesPlanComment.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanComments classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanComments
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment
    ''' <summary>
    ''' Fill needs both the plan id and the comment sequence, both Long, matching the two-part key
    ''' on each comment.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long, ByVal CommentSeq As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)
  End Interface
End Namespace

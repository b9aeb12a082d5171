' Declares the typed collection of review board members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewBoardMembers classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewBoardMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember
    ''' <summary>
    ''' Fill takes a board id plus a master and a sub customer id, matching the member's three key
    ''' properties. These parameters have no ByVal or ByRef, and VB treats them as ByVal, the same
    ''' as the explicit ByVal in sibling files.
    ''' </summary>
    Overloads Sub Fill(AbstractCallSubmissionTypeReviewBoardId As Long, MasterCustomerId As String, SubCustomerId As Integer)
    Overloads Function Add(Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember
    Overloads Sub Remove(Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMember)
  End Interface
End Namespace

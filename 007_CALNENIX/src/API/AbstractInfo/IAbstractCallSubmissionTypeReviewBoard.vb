' Declares one review board for a call and submission type, with its name, description, comments
' and read-only audit fields. It has two read-only navigations: down to its members and up to its
' submission type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewBoard classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewBoard
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeReviewBoardId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property ReviewBoard() As String
    Property Description() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Returns the board's members as a typed collection. Each member in turn exposes a read-only
    ''' back link to its board.
    ''' </summary>
    ReadOnly Property AbstractCallSubmissionTypeReviewBoardMembers() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoardMembers
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
  End Interface
End Namespace

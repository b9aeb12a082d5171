Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommentHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface ICustomerCommentHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CommentTypeCode() As String
  End Interface
End Namespace

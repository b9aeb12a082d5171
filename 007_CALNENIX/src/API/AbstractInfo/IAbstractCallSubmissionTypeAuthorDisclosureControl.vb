Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeAuthorDisclosureControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeAuthorDisclosureControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property DisclosureRelationshipCodeString() As String
    Property AnswerTypeCodeString() As String
    Property AuthorDisclosureAnswerCodeString() As String
    Property DefaultAuthorDisclosureAnswerCodeString() As String
  End Interface
End Namespace

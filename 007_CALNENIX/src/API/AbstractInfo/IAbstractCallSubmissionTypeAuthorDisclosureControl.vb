' Declares one author-disclosure control entry: several code values kept as plain strings, a typed
' answer-type code, answer limits and a question order. It also has a read-only link back to its
' submission type, and implementations must satisfy IBusinessObject as well.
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
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Property ActiveFlag() As Boolean
    Property AnswerRequiredFlag() As Boolean
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property MaxCharacterCount() As Long
    Property QuestionSequence() As Integer
    Property QuestionText() As String
  End Interface
End Namespace

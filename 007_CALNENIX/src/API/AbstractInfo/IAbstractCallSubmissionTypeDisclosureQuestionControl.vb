' Declares one disclosure question for a call and submission type: keys and scope strings,
' question text and order, answer rules, coded question and answer values, and audit fields. It
' also has a read-only link to the owning submission type. Several codes appear twice, once as an
' ICode and once as a String property.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeDisclosureQuestionControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeDisclosureQuestionControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeDisclosureQuestionControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property QuestionSequence() As Integer
    Property QuestionText() As String
    Property DisclosureQuestionCode() As CALNENIX.API.Core.ICode
    Property CodedAnswerFlag() As Boolean
    Property DisclosureAnswerCode() As CALNENIX.API.Core.ICode
    Property AnswerRequiredFlag() As Boolean
    ''' <summary>
    ''' DateTime is the same type as Date, so these fields match the Date audit fields in sibling
    ''' interfaces. The audit fields and ConcurrencyId are read-only, so callers can't set them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property RejectionDisclosureAnswerSubcode() As CALNENIX.API.Core.ICode
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AllowCommentsFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property MaxCharacterCount() As Long
    Property AllowMultipleAnswersFlag() As Boolean
    Property DefaultSubmissionDisclosureAnswerCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Property AnswerTypeCodeString() As String
    Property RejectionDisclosureAnswerSubcodeString() As String
  End Interface
End Namespace

' Declares one text block set up for a call and submission type. It holds an id, scope, block type
' and order, heading and instructions, visibility, and word and character limits. It also holds
' answer rules with answer and default answer codes, read-only audit fields, and a read-only link
' to the submission type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeTextBlockControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeTextBlockControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeTextBlockControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ''' <summary>
    ''' BlockTypeCode and AnswerTypeCode also have String forms at the end of the interface.
    ''' VisibilityCode and the two answer codes have none.
    ''' </summary>
    Property BlockTypeCode() As CALNENIX.API.Core.ICode
    Property BlockSequence() As Integer
    Property Heading() As String
    Property VisibilityCode() As CALNENIX.API.Core.ICode
    Property MaxWordCount() As Long
    Property TransferToProductDescriptionFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property InstructionCaptionText() As String
    Property InstructionText() As String
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerRequiredFlag() As Boolean
    Property AllowCommentsFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property MaxCharacterCount() As Long
    Property TextBlockAnswerCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' This name is spelled AllowMultipleAnswerFlag, in the singular, unlike
    ''' AllowMultipleAnswersFlag in the scoring and disclosure question interfaces. Code shared
    ''' across them must use each exact name.
    ''' </summary>
    Property AllowMultipleAnswerFlag() As Boolean
    Property DefaultTextBlockAnswerCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AbstractCallSubmissionTypeInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionType
    Property AnswerTypeCodeString() As String
    Property BlockTypeCodeString() As String
  End Interface
End Namespace

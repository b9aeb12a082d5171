' One text block of an abstract submission, ordered by BlockSequence and tied to a call-level text
' block control, holding a heading, the block text with a word count, an optional coded or dated
' answer, comments, and a flag for inclusion in the product description.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionTextBlock classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionTextBlock
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionTextBlockId() As Long
    Property AbstractSubmissionId() As Long
    Property AbstractCallSubmissionTypeTextBlockControlId() As Long
    Property BlockTypeCode() As CALNENIX.API.Core.ICode
    Property BlockTypeCodeString() As String
    Property BlockSequence() As Integer
    Property Heading() As String
    Property BlockText() As String
    ''' <summary>
    ''' WordCount is a separate settable property, so nothing in this contract ties it to BlockText;
    ''' code that sets the text must keep the count in step wherever it matters.
    ''' </summary>
    Property WordCount() As Long
    Property IncludeInProductDescriptionFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractCallSubmissionTypeTextBlockControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Property BlockAnswerSubcode() As CALNENIX.API.Core.ICode
    Property BlockAnswerSubcodeString() As String
    Property BlockAnswerDate() As Date
    Property TextBlockCode() As CALNENIX.API.Core.ICode
    Property TextBlockCodeString() As String
    Property Comments() As String
    ReadOnly Property AnswerConsolidatedValue() As String
  End Interface
End Namespace

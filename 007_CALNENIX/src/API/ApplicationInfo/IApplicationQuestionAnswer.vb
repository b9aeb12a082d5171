' Defines one recorded answer to an application question. It is tied by id to a question and a
' product, to a customer through MasterCustomerId and SubCustomerId, and to an order line. Besides
' the editable answer text, subcode and dates, it has read-only lookups: the product question, the
' question, description strings for the question and subcode, and the IsLastRecord and
' IsOnlyOneAnswerExists flags.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuestionAnswer classes implement.
  ''' </summary>
  Public Interface IApplicationQuestionAnswer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationQuestionAnswerId() As Long
    Property ApplicationQuestionId() As Long
    Property QuestionResponseSeq() As Long
    Property ProductId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal while OrderNumber is a String, so callers must match the two
    ''' with those exact types.
    ''' </summary>
    Property OrderLineNumber() As Decimal
    Property QuestionText() As String
    Property AnswerText() As String
    Property AnswerDate() As Date
    Property CustomerResponseDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property AnswerSubcode() As String
    Property WorkflowId() As String
    ReadOnly Property ProductQuestion() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion
    ReadOnly Property QuestionResponse() As String
    ReadOnly Property ApplicationQuestionCode() As String
    Property ProductUniqueId() As Long
    ReadOnly Property IsLastRecord() As Boolean
    ReadOnly Property IsOnlyOneAnswerExists() As Boolean
    ReadOnly Property QuestionDescription() As String
    Property RateStructure() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' This and ProductQuestion are two read-only routes from an answer to question data.
    ''' ProductQuestion goes through IApplicationProductQuestion, while this one returns
    ''' IApplicationQuestion directly.
    ''' </summary>
    ReadOnly Property ApplicationQuestionInfo() As CALNENIX.API.ApplicationInfo.IApplicationQuestion
    ReadOnly Property AnswerSubCodeDescription() As String
  End Interface
End Namespace

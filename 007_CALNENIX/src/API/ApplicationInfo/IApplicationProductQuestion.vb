' Specifies a question as attached to one product, carrying both ApplicationQuestionId and
' ApplicationProductQuestionId. It also holds answer settings, a start and end date, and rate,
' presentation and subsystem codes. Read-only links lead to the related IApplicationQuestion and
' IProduct. ActiveFlag, IsValidationCodesRequired and the audit fields have no setter here, so
' callers change a record only through its settable properties.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationProductQuestion classes implement.
  ''' </summary>
  Public Interface IApplicationProductQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationQuestionId() As Long
    Property ProductId() As Long
    Property QuestionCategoryCode() As CALNENIX.API.Core.ICode
    Property QuestionText() As String
    Property SortOrder() As Long
    Property AnswerRequiredFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a String here, while several sibling interfaces use Long. Code that
    ''' compares versions across these types cannot assume a single type.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property StartDate() As Date
    Property EndDate() As Date
    Property AllowMultipleAnswersFlag() As Boolean
    ReadOnly Property ActiveFlag() As Boolean
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerValidationCode() As CALNENIX.API.Core.ICode
    Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property QuestionInfo() As CALNENIX.API.ApplicationInfo.IApplicationQuestion
    Property ApplicationProductQuestionId() As Long
    Property ApplicationQuestionCode() As String
    Property PresentationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property IsValidationCodesRequired() As Boolean
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property AnswerTypeCodeString() As String
    Property AnswerValidationCodeString() As String
  End Interface
End Namespace

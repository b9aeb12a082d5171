' Specifies a reusable application question with its code, organization and unit ids, text and
' sort order. It also carries category, answer type, validation, default answer, subsystem,
' presentation and a start and end date. Each ICode property has a matching String property beside
' it. ActiveFlag and the audit fields are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuestion classes implement.
  ''' </summary>
  Public Interface IApplicationQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationQuestionId() As Long
    Property ApplicationQuestionCode() As String
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are strings, not numeric ids like
    ''' ApplicationQuestionId.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property QuestionText() As String
    Property SortOrder() As Long
    Property QuestionCategoryCode() As CALNENIX.API.Core.ICode
    Property QuestionCategoryCodeString() As String
    Property AnswerTypeCode() As CALNENIX.API.Core.ICode
    Property AnswerTypeCodeString() As String
    Property AnswerValidationCode() As CALNENIX.API.Core.ICode
    Property AnswerValidationCodeString() As String
    Property StartDate() As Date
    Property EndDate() As Date
    ReadOnly Property ActiveFlag() As Boolean
    Property AnswerRequiredFlag() As Boolean
    Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode
    Property DefaultAnswerSubcodeString() As String
    Property AllowMultipleAnswersFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    ''' <summary>
    ''' This returns the product-level collection IApplicationProductQuestions. Each
    ''' IApplicationProductQuestion exposes QuestionInfo of this interface's type, so navigation
    ''' runs both ways between the two.
    ''' </summary>
    ReadOnly Property QuestionProduct() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestions
    Property PresentationCode() As CALNENIX.API.Core.ICode
    Property PresentationCodeString() As String
  End Interface
End Namespace

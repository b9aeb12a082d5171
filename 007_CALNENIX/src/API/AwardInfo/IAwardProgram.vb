' Contract for a single award. It covers identity and category, nomination, web display and
' decision dates, nominee limits and eligibility flags, payment and fee product, instructions for
' nominators and reviewers, and read-only audit fields. Read-only navigation properties reach the
' award's child collections (conditions, questions, documents, reviewers, recognitions, sponsors,
' nominees, review processes, scoring questions, files and links) and its program master, staff
' contact, oversight committee and fee product. The methods act on customer keys (String master id
' plus Int32 sub id) together with recognition levels and review stages passed as strings.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgram classes implement.
  ''' </summary>
  Public Interface IAwardProgram
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardId() As Long
    Property AwardCode() As String
    Property AwardName() As String
    Property AwardDescription() As String
    Property AwardCategoryCode() As CALNENIX.API.Core.ICode
    Property AwardYear() As Int32
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' The oversight committee uses the same two-part String plus Int32 key as customers, and
    ''' OversightCommittee returns it typed as ICustomer.
    ''' </summary>
    Property OversightCommitteeId() As String
    Property OversightCommitteeSubId() As Int32
    ''' <summary>
    ''' StaffContactId is a single String, and StaffContact is typed as IPersonaSecurityUser rather
    ''' than ICustomer.
    ''' </summary>
    Property StaffContactId() As String
    Property NominationRequiredFlag() As Boolean
    Property CanSelfNominateFlag() As Boolean
    Property SponsoredAwardFlag() As Boolean
    Property NominationBeginDate() As DateTime
    Property NominationEndDate() As DateTime
    Property WebEnabledFlag() As Boolean
    Property WebDisplayBeginDate() As DateTime
    Property WebDisplayEndDate() As DateTime
    Property DecisionDate() As DateTime
    ''' <summary>
    ''' MaximumNominees, NominationsReceived and TotalNominees are all settable Int32 counts,
    ''' separate from the value GetNomineesCount returns.
    ''' </summary>
    Property MaximumNominees() As Int32
    Property AwardComments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Conditions() As CALNENIX.API.AwardInfo.IAwardProgramConditions
    ReadOnly Property Questions() As CALNENIX.API.AwardInfo.IAwardProgramQuestions
    ReadOnly Property Documents() As CALNENIX.API.AwardInfo.IAwardProgramDocuments
    ReadOnly Property Reviewers() As CALNENIX.API.AwardInfo.IAwardProgramReviewers
    ReadOnly Property Recognitions() As CALNENIX.API.AwardInfo.IAwardProgramRecognitions
    ReadOnly Property Sponsors() As CALNENIX.API.AwardInfo.IAwardProgramSponsors
    ReadOnly Property NomineeNominationViewList() As CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList
    ReadOnly Property Nominees() As CALNENIX.API.AwardInfo.IAwardNominees
    Property NominationsReceived() As Int32
    ReadOnly Property StaffContact() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
    ReadOnly Property OversightCommittee() As CALNENIX.API.CustomerInfo.ICustomer
    Property CustomersCollection() As CALNENIX.API.CustomerInfo.ICustomers
    ''' <summary>
    ''' These two follow the String master id plus Int32 sub id key shape used for customers
    ''' throughout these contracts.
    ''' </summary>
    Property NewCustomerMasterCustomerId() As String
    Property NewCustomerSubCustomerId() As Int32
    ''' <summary>
    ''' AwardProgramId is Long, the same type as IAwardProgramMaster.AwardProgramId, whose Details
    ''' property returns a collection of awards.
    ''' </summary>
    Property AwardProgramId() As Long
    Property AwardDate() As DateTime
    Property AwardCategorySubCode() As CALNENIX.API.Core.ICode
    Property AwardWinnerTypeCode() As CALNENIX.API.Core.ICode
    Property NomineeMustBeMemberFlag() As Boolean
    Property InterimDecisionDate() As DateTime
    Property NomineeValidationStoredProcedure() As String
    Property PaymentRequiredFlag() As Boolean
    Property ProductId() As Long
    Property UsePointOfContactFlag() As Boolean
    Property NominatorInstructions() As String
    Property NominatorDraftInstructions() As String
    Property ReviewerInstructions() As String
    Property ConditionHeader() As String
    Property ReviewerType() As CALNENIX.API.Core.ICode
    Property TotalNominees() As Int32
    ReadOnly Property AwardProgramMaster() As CALNENIX.API.AwardInfo.IAwardProgramMaster
    ReadOnly Property NominationFeeProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ReviewProcessList() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList
    Property NomineeCanBePreviousWinnerFlag() As Boolean
    ReadOnly Property ReviewStageCodeListForIndividual() As CALNENIX.API.Core.ICodeList
    ReadOnly Property NomineeRecognitions() As CALNENIX.API.AwardInfo.IAwardNomineeRecognitions
    ReadOnly Property AwardScoringQuestions() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions
    ReadOnly Property Files() As CALNENIX.API.AwardInfo.IAwardProgramFiles
    ReadOnly Property Links() As CALNENIX.API.AwardInfo.IAwardProgramLinks
    ''' <summary>
    ''' The four-argument overload also takes a Long NomineeId; the three-argument one identifies
    ''' the nominee only by customer key and recognition level text.
    ''' </summary>
    Overloads Sub AddAwardedToAndSave(NomineeCustomerId As String, NomineeSubCustomerId As Int32, RecognitionLevel As String, NomineeId As Long)
    Overloads Sub AddAwardedToAndSave(NomineeCustomerId As String, NomineeSubCustomerId As Int32, RecognitionLevel As String)
    ''' <summary>
    ''' The outcome comes back as a String rather than as a nomination object.
    ''' </summary>
    Function CreateNewNomination(NomineeMasterCustomerId As String, NomineeSubCustomerId As Int32, NominatorMasterCustomerId As String, NominatorSubCustomerId As Int32) As String
    ''' <summary>
    ''' Both stage methods take review stages as plain strings, not ICode objects, and report their
    ''' result as a Boolean.
    ''' </summary>
    Function CanCopyReviewers(ReviewStageFrom As String, ReviewStageTo As String) As Boolean
    Function AddReviewerToProcessStage(TargetReviewStage As String, MasterCustomerId As String, SubCustomerId As Int32) As Boolean
    Function GetNomineesCount() As Int32
  End Interface
End Namespace

' Contract for a single nomination of an award nominee on IBusinessObject, keyed by Int64
' nomination, nominee and award ids, organization keys and the nominator's customer pair.
' Read-only members reach its documents, questions, reviewers, nominating customer, nominee and
' award program. They also report the attachment count, response detail, nominator names and
' whether required attachments and responses are present. A nomination fee is tracked by an order
' number and an order line number. Status is held both as an ICode and as a String.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeNomination classes implement.
  ''' </summary>
  Public Interface IAwardNomineeNomination
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardNomineeNominationId() As Int64
    Property AwardNomineeId() As Int64
    Property AwardId() As Int64
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property NominationDate() As Date
    ReadOnly Property FirstNominationFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Documents() As CALNENIX.API.AwardInfo.IAwardNomineeDocuments
    ReadOnly Property Questions() As CALNENIX.API.AwardInfo.IAwardNomineeQuestions
    ReadOnly Property NominatedBy() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Nominee() As CALNENIX.API.AwardInfo.IAwardNominee
    ReadOnly Property DocumentsAttached() As Int32
    ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property ResponseDetail() As String
    ReadOnly Property NominatorLastFirstName() As String
    ReadOnly Property NominatorLabelName() As String
    Property IsRelatedDocumentDeleteRequired() As Boolean
    ReadOnly Property UploadFilePrefix() As String
    Property NominationFeeOrderNumber() As String
    Property NominationFeeOrderLineNumber() As Integer
    ReadOnly Property OrderNumberOrderLineNumberString() As String
    Property NominationStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RequiredAttachmentsUploadedFlag() As Boolean
    ReadOnly Property RequiredResponsesProvidedFlag() As Boolean
    ReadOnly Property NominationReviewers() As CALNENIX.API.AwardInfo.IAwardNominationReviewers
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    Sub AddDefaultQuestions()
    Sub AddDefaultAttachments(ByVal CopyRequiredOnly As Boolean)
    ''' <summary>
    ''' NominationStatusCodeString is declared last, after the two Sub members, but it is the String
    ''' counterpart of NominationStatusCode declared above.
    ''' </summary>
    Property NominationStatusCodeString() As String
  End Interface
End Namespace

' Holds one disclosure answer by a submission author. Long ids link it to the author, a customer
' disclosure and a disclosure control, and an id pair and name refer to a related customer. The
' answer can be a subcode, a text or a date, and AnswerConsolidatedValue is a read-only String
' beside them.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionAuthorDisclosure classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionAuthorDisclosure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionAuthorDisclosureId() As Long
    Property AbstractSubmissionAuthorId() As Long
    Property CustomerDisclosureId() As Long
    Property DisclosureRelationshipCode() As CALNENIX.API.Core.ICode
    Property RelatedMasterCustomerId() As String
    Property RelatedSubCustomerId() As Integer
    Property RelatedCustomerName() As String
    ''' <summary>
    ''' BeginDate and EndDate are separate settable Dates, and the interface does not require
    ''' EndDate to follow BeginDate.
    ''' </summary>
    Property BeginDate() As Date
    Property EndDate() As Date
    Property DisclosureProductDescription() As String
    Property DisclosureVerificationDate() As Date
    Property RespondentUserId() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionAuthorInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor
    ReadOnly Property CustomerDisclosureInfo() As CALNENIX.API.CustomerInfo.ICustomerDisclosure
    ReadOnly Property RelatedCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property AbstractCallSubmissionTypeAuthorDisclosureControlId() As Long
    ReadOnly Property AbstractCallSubmissionTypeAuthorDisclosureControlInfo() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl
    Property AuthorDisclosureAnswerSubCode() As CALNENIX.API.Core.ICode
    Property AuthorDisclosureAnswerText() As String
    Property AuthorDisclosureAnswerDate() As Date
    Property AuthorDisclosureCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' AnswerConsolidatedValue has no setter, so callers set the three answer properties instead.
    ''' How those are combined is left to the implementation.
    ''' </summary>
    ReadOnly Property AnswerConsolidatedValue() As String
  End Interface
End Namespace

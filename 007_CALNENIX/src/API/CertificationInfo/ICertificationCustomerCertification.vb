' Describes one customer's record in a certification. It is keyed by organization, unit,
' certification code, customer ids and dates, and it carries product and order links, type and
' status, completion and expiration dates, committee details, and certification ids and number. It
' exposes related activities, committees, requirements, documents, orders, customer, product and
' certification objects. It also declares argument-free Boolean actions for ordering, certifying,
' decertifying, renewal, reanalysis, status checks, date changes and cancellation.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationCustomerCertification classes implement.
  ''' </summary>
  Public Interface ICertificationCustomerCertification
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Certification code, type and status each appear as a settable ICode and a settable String.
    ''' </summary>
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RegistrationDate() As Date
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    Property CertificationTypeCode() As CALNENIX.API.Core.ICode
    Property CertificationTypeCodeString() As String
    Property CertificationStatusCode() As CALNENIX.API.Core.ICode
    Property CertificationStatusCodeString() As String
    Property CertificationStatusDate() As Date
    Property CertificationCompletionDate() As Date
    Property CertificationExpirationDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property AdhocCommitteeFlag() As Boolean
    Property CommitteeMasterCustomer() As String
    Property CommitteeSubCustomer() As Integer
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ApprovedBy() As String
    ReadOnly Property Activities() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivities
    ReadOnly Property Committees() As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees
    ReadOnly Property Requirements() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property ApplicationDate() As Date
    Property CertificationId() As Integer
    ''' <summary>
    ''' OrigCertificationId is a second Integer id beside CertificationId. RenewalInfo and
    ''' CertificationCustomerCertificationInfo return this same interface type, so one record can
    ''' lead to another record of its kind.
    ''' </summary>
    Property OrigCertificationId() As Integer
    Property CertificationNumber() As String
    Property ProcessExpirationDate() As Date
    Property TrnCusTranscriptId() As Long
    ReadOnly Property CertificationInfo() As CALNENIX.API.CertificationInfo.ICertification
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CommitteeMembersList() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList
    ReadOnly Property CommitteeLabelNameInfo() As String
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property CertificationStatusDescription() As String
    ReadOnly Property CertificationTypeDescription() As String
    ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property CertificationCustomerCertificationInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
    Property CommitteeType() As String
    ''' <summary>
    ''' CommitteeTypeList and CertificationCodeList are read-only ICodeList values alongside the
    ''' settable CommitteeType string.
    ''' </summary>
    ReadOnly Property CommitteeTypeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property CertificationCodeList() As CALNENIX.API.Core.ICodeList
    Property ProcessGraceDate() As Date
    ReadOnly Property RelatedDocuments() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments
    ReadOnly Property RenewalInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    ''' <summary>
    ''' Each action from here down takes no arguments and returns only a Boolean. Any input must
    ''' therefore come from the object's own state, and callers get no detail beyond success or
    ''' failure.
    ''' </summary>
    Function CreateAnOrder() As Boolean
    Function Certify() As Boolean
    Function DeCertify() As Boolean
    Function UpdateCertificationToCurrentRequirement() As Boolean
    Function ReAnalyzeCertification() As Boolean
    Function CreateRenewal() As Boolean
    ''' <summary>
    ''' The status validity check is split into one function for a new record and another for an
    ''' existing record.
    ''' </summary>
    Function IsCertificationStatusValidForNewRecord() As Boolean
    Function IsCertificationStatusValidForExistingRecord() As Boolean
    Function ModifyCertificationDate() As Boolean
    Function CancelRegistration() As Boolean
    Function CalculateCertificationStatus() As Boolean
  End Interface
End Namespace

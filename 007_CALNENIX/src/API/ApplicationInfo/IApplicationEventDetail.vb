' Defines the contract for one application event detail record. It carries organization scope,
' subsystem and event code, followed by reference ids for orders, customers, products, vouchers,
' address history, reporting jobs, AR transactions and other records. Processing flags and
' read-only audit fields complete the record.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventDetail classes implement.
  ''' </summary>
  Public Interface IApplicationEventDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationEventDetailId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Subsystem() As String
    Property EventCode() As CALNENIX.API.Core.ICode
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ProductId() As Long
    Property VoucherNumber() As Long
    Property CustomerAddressHistoryId() As Long
    Property ReportingJobId() As Long
    Property ARTransactionNumber() As Long
    Property SubIssueFulfillmentId() As Long
    Property MarketingMailDetailId() As Long
    Property ExhibitionBoothRequestId() As Long
    Property CustomerCommHistoryId() As Long
    ''' <summary>
    ''' ProcessedFlag, ActivityCreatedFlag and EmailCreatedFlag are three separate writable Booleans
    ''' rather than one status value.
    ''' </summary>
    Property ProcessedFlag() As Boolean
    Property ActivityCreatedFlag() As Boolean
    Property EmailCreatedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CertificationCode and RequirementId are ICode values, unlike the numeric Long ids above.
    ''' </summary>
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property RequirementId() As CALNENIX.API.Core.ICode
    Property RegistrationDate() As Date
    Property CreditCardReqAnswerId() As Long
    Property TranscriptCustomerTranscriptId() As Long
  End Interface
End Namespace

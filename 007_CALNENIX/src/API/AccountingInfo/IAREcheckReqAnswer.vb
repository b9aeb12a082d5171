' One EcheckReqAnswer record with two groups of fields. The first holds customer, batch,
' requester, application, amounts, bank account, check, address, contact and identity fields, with
' ReqTimestamp. The second holds the outcome: ApprovedFlag, AuthReference, response and error
' codes, RejectReason, SettlementNumber and AnswerTimestamp.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the AREcheckReqAnswer classes implement.
  ''' </summary>
  Public Interface IAREcheckReqAnswer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property EcheckReqAnswerId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Batch() As String
    Property Requester() As String
    Property Application() As String
    Property ApprovedFlag() As Boolean
    Property ReceiptNumber() As Long
    Property ActualAmount() As Decimal
    Property BaseAmount() As Decimal
    Property CurrencyCode() As String
    Property MerchantId() As String
    ''' <summary>
    ''' The bank, tax, license and birth date fields are plain settable properties with no format
    ''' rule in this contract, so code that logs or displays this object should treat them as
    ''' sensitive.
    ''' </summary>
    Property BankRoutingNumber() As String
    Property BankAccountNumber() As String
    Property BankAccountTypeCode() As String
    Property CheckNumber() As String
    Property CheckTypeCode() As String
    Property Name() As String
    Property Address1() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property CountryCode() As String
    Property EmailAddress() As String
    Property PhoneNumber() As String
    Property BirthDate() As Date
    Property DriversLicenseNumber() As String
    Property DriversLicenseStateCode() As String
    Property FederalTaxId() As String
    Property RequesterIpAddress() As String
    Property Comments() As String
    Property ReqTimestamp() As Date
    Property AnswerTimestamp() As Date
    Property AuthReference() As String
    Property ResponseCode() As String
    Property ResponseMessage() As String
    Property LogMessage() As String
    Property ErrorCode() As String
    Property RejectReason() As String
    Property SettlementNumber() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PaymentHandler() As String
    ''' <summary>
    ''' PaymentHandler, ReqStatusCode and ReqTypeCode are Strings here, whereas IARBatchDetail
    ''' exposes PaymentHandler as an ICode.
    ''' </summary>
    Property ReqStatusCode() As String
    Property ReqTypeCode() As String
  End Interface
End Namespace

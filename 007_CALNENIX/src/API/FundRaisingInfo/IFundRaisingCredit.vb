' Contract for one fund-raising credit tied to a customer and a transaction. It covers the amount,
' soft and payment-based flags, the order line and product the credit came from, campaign, fund,
' appeal and solicitor fields, and acknowledgement letter settings. Info properties return the
' related customer, product, order detail, letter, appeal, campaign, fund and fund-raising product
' as read-only objects.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCredit classes implement.
  ''' </summary>
  Public Interface IFundRaisingCredit
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingCreditId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property TransactionDate() As Date
    Property PaymentBasedFlag() As Boolean
    Property SoftCreditFlag() As Boolean
    Property ProductId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    ''' <summary>
    ''' Campaign, Fund and Appeal are plain Strings, and CampaignInfo, FundInfo and AppealInfo
    ''' return the matching objects.
    ''' </summary>
    Property Campaign() As String
    Property Fund() As String
    Property Appeal() As String
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property Description() As String
    ''' <summary>
    ''' CreditAmount is Decimal, while the totals declared on IFundRaisingCredits are Double.
    ''' </summary>
    Property CreditAmount() As Decimal
    Property CreditTypeCode() As CALNENIX.API.Core.ICode
    Property AckLetterPrintDate() As Date
    Property AckLetterCode() As CALNENIX.API.Core.ICode
    Property DonorName() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CreditRoleCode has a String counterpart, CreditRoleCodeString, declared at the end of the
    ''' contract; no other ICode property here has one.
    ''' </summary>
    Property CreditRoleCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property ParentProduct() As String
    Property ProductCode() As String
    Property SolicitorTeam() As String
    ''' <summary>
    ''' CreditRecipientName and ProductTypeDescription can only be read, unlike the surrounding
    ''' settable fields.
    ''' </summary>
    ReadOnly Property CreditRecipientName() As String
    Property ProductTypeCode() As String
    ReadOnly Property ProductTypeDescription() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    Property AckStandardLetterId() As CALNENIX.API.Core.ICode
    Property SalutationTypeCode() As CALNENIX.API.Core.ICode
    Property AckLetterSignorCode() As CALNENIX.API.Core.ICode
    ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property FndProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    Property CreditRoleCodeString() As String
  End Interface
End Namespace

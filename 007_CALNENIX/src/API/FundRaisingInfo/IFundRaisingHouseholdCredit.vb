' Describes one credit recorded against a customer household: its date and amount, the product and
' order line it came from, its campaign, fund and appeal, the soliciting customer, and
' acknowledgement letter details. Many code fields come in pairs, an ICode property and a String
' property. Several ids have a read-only Info property typed as the related business object. The
' audit fields and ConcurrencyId have no setter, so callers can't assign them through this
' contract.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingHouseholdCredit classes implement.
  ''' </summary>
  Public Interface IFundRaisingHouseholdCredit
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingHouseholdCreditId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CustomerHouseholdId() As String
    Property TransactionDate() As DateTime
    Property ManualCreditFlag() As Boolean
    ''' <summary>
    ''' Written as lowercase long, which Visual Basic treats exactly as Long.
    ''' </summary>
    Property ProductId() As long
    Property OrderNumber() As String
    ''' <summary>
    ''' Integer here, while IFundRaisingMatchingGiftOrderView types its OrderLineNumber as Decimal,
    ''' so moving a value from there to here needs a narrowing conversion.
    ''' </summary>
    Property OrderLineNumber() As Integer
    Property Campaign() As String
    Property Fund() As String
    Property Appeal() As String
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property AppealActivityCodeString() As String
    ''' <summary>
    ''' Names one customer as a pair: a String master id plus an Integer sub id, the same shape as
    ''' MasterCustomerId and SubCustomerId on other types here.
    ''' </summary>
    Property SolicitorMasterCustomer() As String
    Property SolicitorSubCustomer() As Integer
    Property Description() As String
    Property CreditAmount() As Decimal
    Property AckLetterPrintDate() As DateTime
    Property AckLetterCode() As CALNENIX.API.Core.ICode
    Property AckLetterCodeString() As String
    Property DonorName() As String
    Property Comments() As String
    ReadOnly Property ConcurrencyId() As Long
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCodeString() As String
    ''' <summary>
    ''' Despite the Id suffix, it is typed as an ICode, with a String form just below.
    ''' </summary>
    Property AckStandardLetterId() As CALNENIX.API.Core.ICode
    Property AckStandardLetterIdString() As String
    Property SalutationTypeCode() As CALNENIX.API.Core.ICode
    Property SalutationTypeCodeString() As String
    Property AckLetterSignorCode() As CALNENIX.API.Core.ICode
    Property AckLetterSignorCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    Property SolicitorTeam() As String
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    ReadOnly Property LetterInfo() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property FndProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
    ReadOnly Property CreditRecipientName() As String
    Property SoftCreditFlag() As Boolean
    ReadOnly Property HouseholdInfo() As CALNENIX.API.CustomerInfo.ICustomerHousehold
    ReadOnly Property OrderLineNumberString() As String
    ReadOnly Property ProductTypeDescription() As String
    ''' <summary>
    ''' A settable String, while ProductTypeDescription above is read-only.
    ''' </summary>
    Property ProductTypeCode() As String
  End Interface
End Namespace

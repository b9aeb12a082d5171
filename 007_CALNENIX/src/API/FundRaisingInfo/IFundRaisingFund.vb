' Contract for a fund record: fund code, class, restriction settings, goal, tribute details and
' default acknowledgement settings. Read-only getters lead to related recognitions, givings,
' proposals, mailings, products, account defaults and tribute customers, and ActiveFlag and the
' audit fields cannot be set here.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFund classes implement.
  ''' </summary>
  Public Interface IFundRaisingFund
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Fund() As String
    Property Description() As String
    ReadOnly Property ActiveFlag() As Boolean
    Property FundClassCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' DateRestrictedFlag goes with BeginDate and EndDate, and RestrictedFlag goes with the
    ''' Restriction text. Each flag and its values are separate settable properties.
    ''' </summary>
    Property DateRestrictedFlag() As Boolean
    Property BeginDate() As Date
    Property EndDate() As Date
    Property RestrictedFlag() As Boolean
    Property Restriction() As String
    Property GoalAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions
    ReadOnly Property PlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings
    ReadOnly Property Proposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals
    ReadOnly Property MarketingMailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property RecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    Property RecognitionStructure() As CALNENIX.API.Core.ICode
    Property TributeTypeCode() As CALNENIX.API.Core.ICode
    Property InTributeToDescription() As String
    ''' <summary>
    ''' Each tribute customer is given as a String master id and an Integer sub id, and the primary
    ''' contact's address as a Long id plus an ICode type. Read-only Info getters return the
    ''' matching customer or address detail.
    ''' </summary>
    Property InTributeToMasterCustomer() As String
    Property InTributeToSubCustomer() As Integer
    Property TributePrimaryContactMasterCustomer() As String
    Property TributePrimaryContactSubCustomer() As Integer
    Property TributePrimaryContactAddressId() As Long
    Property TributePrimaryContactAddressTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AccountDefaults() As CALNENIX.API.FundRaisingInfo.IFundRaisingFundProductAccountDefault
    ReadOnly Property InTributeToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property DefaultSoftCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultHardCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultSalutationCode() As CALNENIX.API.Core.ICode
    Property DefaultAckLetterSignorCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' CreateGiftProduct returns a String, not a Boolean. Boolean flags follow Campaign and Appeal,
    ''' and CreateMatchingGift is the last argument.
    ''' </summary>
    Function CreateGiftProduct(ByVal ProductCode As String, ByVal Description As String, ByVal GiftType As String, ByVal AvailableDate As Date, ByVal Amount As Decimal, ByVal Campaign As String, ByVal CampaignExclusiveFlag As Boolean, ByVal Appeal As String, ByVal AppealExclusiveFlag As Boolean, ByVal CreateMatchingGift As Boolean) As String
    ''' <summary>
    ''' These String members are companions to the ICode default letter, salutation and signor
    ''' properties declared above.
    ''' </summary>
    Property DefaultAckLetterSignorCodeString() As String
    Property DefaultHardCreditAckStandardLetterIdString() As String
    Property DefaultSalutationCodeString() As String
    Property DefaultSoftCreditAckStandardLetterIdString() As String
  End Interface
End Namespace

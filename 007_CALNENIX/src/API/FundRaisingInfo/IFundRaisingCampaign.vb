' Contract for a fund-raising campaign that is both a business object and an IDonationProcess. It
' carries organization keys, dates, a goal, a parent campaign reference, tribute details and
' acknowledgement defaults. It also exposes read-only collections of sub-campaigns, appeals,
' recognitions, planned givings, proposals, mailings, products and order lines. ActiveFlag and
' DateRestrictedFlag are read-only here, unlike IFundRaisingAppeal, where ActiveFlag is settable.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingCampaign classes implement.
  ''' </summary>
  Public Interface IFundRaisingCampaign
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.DonationProcesses.IDonationProcess
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Campaign() As String
    Property Description() As String
    ReadOnly Property ActiveFlag() As Boolean
    Property CampaignClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DateRestrictedFlag() As Boolean
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    Property GoalAmount() As Decimal
    ''' <summary>
    ''' ParentCampaign is settable as a String, while ParentCampaignInfo returns an
    ''' IFundRaisingCampaign, the same type as this contract.
    ''' </summary>
    Property ParentCampaign() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' FundRaisingCampaigns is typed IFundRaisingCampaigns, whose contract adds only typed Add and
    ''' Remove and declares no typed indexer.
    ''' </summary>
    ReadOnly Property FundRaisingCampaigns() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns
    ReadOnly Property Appeals() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals
    ReadOnly Property CustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions
    ReadOnly Property PlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings
    ReadOnly Property Proposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals
    ReadOnly Property MarketingMailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property OrderLines() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property ParentCampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property RecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    ''' <summary>
    ''' RecognitionStructure is an ICode with no String counterpart, and RecognitionStructureInfo
    ''' returns the related recognition structure object.
    ''' </summary>
    Property RecognitionStructure() As CALNENIX.API.Core.ICode
    Property TributeTypeCode() As CALNENIX.API.Core.ICode
    Property InTributeToDescription() As String
    Property InTributeToMasterCustomer() As String
    Property InTributeToSubCustomer() As Integer
    Property TributePrimaryContactMasterCustomer() As String
    Property TributePrimaryContactSubCustomer() As Integer
    Property TributePrimaryContactAddressId() As Long
    Property TributePrimaryContactAddressTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InTributeToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ''' <summary>
    ''' Unlike IFundRaisingAppeal, the ICode and String forms of the letter, salutation and signor
    ''' defaults are declared in separate groups rather than in pairs. TributeTypeCode and the
    ''' contact address type code have no String form here.
    ''' </summary>
    Property DefaultSoftCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultHardCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultSalutationCode() As CALNENIX.API.Core.ICode
    Property DefaultAckLetterSignorCode() As CALNENIX.API.Core.ICode
    Property DefaultAckLetterSignorCodeString() As String
    Property DefaultHardCreditAckStandardLetterIdString() As String
    Property DefaultSalutationCodeString() As String
    Property DefaultSoftCreditAckStandardLetterIdString() As String
  End Interface
End Namespace

' Contract for a single fund-raising appeal record: its organization keys, descriptive and date
' fields, monetary goals, tribute and acknowledgement defaults, and navigation to related
' collections and lookup objects. Many coded fields appear twice, once typed as ICode and once as
' a String, so callers can work with either form. Audit fields and the concurrency id are
' read-only here. So are the child collections and the Info properties, which hand back related
' objects rather than accept them.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppeal classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppeal
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' OrganizationId, OrganizationUnitId and Appeal are the same three values taken as parameters
    ''' by IFundRaisingAppeals.Fill.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Appeal() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property AppealClassCode() As CALNENIX.API.Core.ICode
    Property AppealClassCodeString() As String
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    Property GoalAmount() As Decimal
    Property SuggestedAmount() As Decimal
    Property Notes() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' These collection properties have no setter, so a caller changes an appeal's related rows by
    ''' working on the returned collection, not by replacing it.
    ''' </summary>
    ReadOnly Property Activities() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealActivities
    ReadOnly Property Premiums() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppealPremiums
    ReadOnly Property PlannedGivings() As CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings
    ReadOnly Property Proposals() As CALNENIX.API.FundRaisingInfo.IFundRaisingProposals
    ReadOnly Property MarketingMailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProducts
    Property TributeTypeCode() As CALNENIX.API.Core.ICode
    Property TributeTypeCodeString() As String
    Property InTributeToDescription() As String
    Property InTributeToMasterCustomer() As String
    Property InTributeToSubCustomer() As Integer
    Property TributePrimaryContactMasterCustomer() As String
    Property TributePrimaryContactSubCustomer() As Integer
    Property TributePrimaryContactAddressId() As Long
    Property TributePrimaryContactAddressTypeCode() As CALNENIX.API.Core.ICode
    Property TributePrimaryContactAddressTypeCodeString() As String
    Property Campaign() As String
    ''' <summary>
    ''' The Info properties are read-only and return objects from other API areas, while the
    ''' matching identifying values above are the settable ones.
    ''' </summary>
    ReadOnly Property InTributeToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TributePrimaryContactAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    Property DefaultSoftCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultSoftCreditAckStandardLetterIdString() As String
    Property DefaultHardCreditAckStandardLetterId() As CALNENIX.API.Core.ICode
    Property DefaultHardCreditAckStandardLetterIdString() As String
    Property DefaultSalutationCode() As CALNENIX.API.Core.ICode
    Property DefaultSalutationCodeString() As String
    Property DefaultAckLetterSignorCode() As CALNENIX.API.Core.ICode
    Property DefaultAckLetterSignorCodeString() As String
  End Interface
End Namespace

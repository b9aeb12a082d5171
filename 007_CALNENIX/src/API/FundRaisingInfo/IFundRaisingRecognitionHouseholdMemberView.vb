' Declares a read-only row joining a household member to a customer recognition. It carries the
' recognition's structure, customer type and level codes, campaign, fund, donation amount and
' award date, and lookups to the campaign, fund and structure objects.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionHouseholdMemberView classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionHouseholdMemberView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerHouseholdMemberId() As Long
    ReadOnly Property CustomerHouseholdId() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property CustomerRecognitionId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ''' <summary>
    ''' These three codes are exposed only as ICode, with no string twins.
    ''' </summary>
    ReadOnly Property RecognitionStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property CustomerTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RecognitionLevelCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Int32
    ReadOnly Property Campaign() As String
    ReadOnly Property Fund() As String
    ReadOnly Property DonationAmount() As Decimal
    ReadOnly Property AwardDate() As Date
    ''' <summary>
    ''' Only the added audit fields appear; there is no changed pair or concurrency id.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property RecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
  End Interface
End Namespace

' Describes a recognition given to a customer household: a recognition structure, customer type
' and level, each as an ICode and a String, along with campaign, fund, donation amount and award
' date. Campaign and Fund are plain Strings here, while CampaignInfo and FundInfo return the
' related objects. The audit fields and ConcurrencyId are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingHouseholdRecognition classes implement.
  ''' </summary>
  Public Interface IFundRaisingHouseholdRecognition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingHouseholdRecognitionId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property RecognitionStructure() As CALNENIX.API.Core.ICode
    Property RecognitionStructureString() As String
    Property CustomerTypeCode() As CALNENIX.API.Core.ICode
    Property CustomerTypeCodeString() As String
    Property RecognitionLevelCode() As CALNENIX.API.Core.ICode
    Property RecognitionLevelCodeString() As String
    Property CustomerHouseholdId() As String
    Property Campaign() As String
    Property Fund() As String
    Property DonationAmount() As Decimal
    ''' <summary>
    ''' DateTime is a value type and can't be Nothing, so an unset award date holds the type's
    ''' default value.
    ''' </summary>
    Property AwardDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property RecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
  End Interface
End Namespace

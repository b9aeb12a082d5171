Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Fundraising through Global and 006's rules: a campaign with an appeal (db/seed.sql: the
  ''' classes and a campaign that ended in 2000).
  ''' </summary>
  Public Class FundRaisingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Campaigns() As IFundRaisingCampaigns
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingCampaigns"), IFundRaisingCampaigns)
    End Function

    <Fact>
    Public Sub CampaignIsSavedWithItsAppealAndReadBack()
      Dim all As IFundRaisingCampaigns = Campaigns()
      Dim campaign As IFundRaisingCampaign = all.AddNew()
      campaign.Campaign = "GALA" & Date.Now.Ticks
      campaign.Description = "Spring gala"
      campaign.CampaignClassCode = campaign.CampaignClassCode.List("ANNUAL").ToCodeObject()
      campaign.GoalAmount = 50000D
      campaign.EndDate = Today.AddMonths(3)
      Assert.True(CType(all, IBusinessObjectCollection).Save(), AccountingTests.Issues(campaign))
      Assert.True(campaign.ActiveFlag)
      Dim appeals As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingAppeals")
      Dim appeal As IFundRaisingAppeal = CType(appeals.AddNew(), IFundRaisingAppeal)
      appeal.Appeal = "INVITE" & Date.Now.Ticks Mod 100000
      appeal.Description = "Invitation letter"
      appeal.Campaign = campaign.Campaign
      appeal.AppealClassCode = appeal.AppealClassCode.List("MAIL").ToCodeObject()
      Assert.True(appeals.Save(), AccountingTests.Issues(appeal))

      Dim found As IFundRaisingCampaigns = Campaigns()
      found.Filter.Add("Campaign", campaign.Campaign)
      found.Fill()
      Dim read As IFundRaisingCampaign = CType(Assert.Single(found), IFundRaisingCampaign)
      Assert.Equal("Spring gala", read.Description)
      Assert.Equal(50000D, read.GoalAmount)
      Assert.Equal("Invitation letter", CType(Assert.Single(read.Appeals), IFundRaisingAppeal).Description)
    End Sub

    ''' <summary>
    ''' A campaign ending before it begins, or under a parent campaign that has ended, is refused.
    ''' </summary>
    <Fact>
    Public Sub CampaignDatesAndParentAreChecked()
      Dim all As IFundRaisingCampaigns = Campaigns()
      Dim campaign As IFundRaisingCampaign = all.AddNew()
      campaign.Campaign = "LATE" & Date.Now.Ticks
      campaign.Description = "Late"
      campaign.CampaignClassCode = campaign.CampaignClassCode.List("ANNUAL").ToCodeObject()
      campaign.EndDate = Today.AddDays(-1)
      campaign.ParentCampaign = "ANNUAL2000"
      campaign.Validate()
      Assert.Equal({"InvalidParentCampaignIssue", "InvalidStartDateIssue"}, AccountingTests.IssueKinds(campaign).OrderBy(Function(n) n))
      Assert.False(campaign.ActiveFlag)
      Assert.False(CType(all, IBusinessObjectCollection).Save())
    End Sub
  End Class
End Namespace

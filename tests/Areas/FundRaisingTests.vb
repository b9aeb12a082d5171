' Exercises the fundraising objects, each fetched as a collection from Global.GetCollection under
' the FundRaisingInfo namespace once the constructor has connected. Each test either saves and
' reads back, or sets fields, calls Validate and compares the kinds of issue raised.
' AccountingTests helpers supply the issue kinds and the failure messages. Several tests depend on
' seeded codes (ANNUAL, MAIL, I, SILENT, MAJOR) and on a seeded parent campaign that has ended.
' Names carry Date.Now.Ticks so that repeated runs against the same database do not clash with
' rows already stored.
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
      ' This runs before each test, since xUnit creates a new instance for every test.
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function Campaigns() As IFundRaisingCampaigns
      ' The result is cast to the typed interface so that AddNew returns a campaign directly.
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingCampaigns"), IFundRaisingCampaigns)
    End Function

    <Fact>
    Public Sub CampaignIsSavedWithItsAppealAndReadBack()
      Dim all As IFundRaisingCampaigns = Campaigns()
      Dim campaign As IFundRaisingCampaign = all.AddNew()
      ' The tick suffix keeps the campaign code unique for each run.
      campaign.Campaign = "GALA" & Date.Now.Ticks
      campaign.Description = "Spring gala"
      campaign.CampaignClassCode = campaign.CampaignClassCode.List("ANNUAL").ToCodeObject()
      campaign.GoalAmount = 50000D
      campaign.EndDate = Today.AddMonths(3)
      ' The collection is saved through the base collection interface, and the campaign's own
      ' issues become the failure message.
      Assert.True(CType(all, IBusinessObjectCollection).Save(), AccountingTests.Issues(campaign))
      ' With an end date three months ahead, the campaign is expected to be active after saving;
      ' the dates test below expects the opposite for an end date in the past.
      Assert.True(campaign.ActiveFlag)
      Dim appeals As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingAppeals")
      Dim appeal As IFundRaisingAppeal = CType(appeals.AddNew(), IFundRaisingAppeal)
      ' Mod binds tighter than &, so only the tick count's remainder by 100000 is appended; ticks
      ' ending in 0012345 give INVITE12345, never more than five digits.
      appeal.Appeal = "INVITE" & Date.Now.Ticks Mod 100000
      appeal.Description = "Invitation letter"
      ' The appeal is linked to the campaign by its code, and read.Appeals is expected to return
      ' it below.
      appeal.Campaign = campaign.Campaign
      appeal.AppealClassCode = appeal.AppealClassCode.List("MAIL").ToCodeObject()
      Assert.True(appeals.Save(), AccountingTests.Issues(appeal))

      Dim found As IFundRaisingCampaigns = Campaigns()
      found.Filter.Add("Campaign", campaign.Campaign)
      found.Fill()
      ' Filtering on the unique code must match exactly one stored campaign.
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
      ' No start date is set; an end date of yesterday is what the assertion ties to
      ' InvalidStartDateIssue.
      campaign.EndDate = Today.AddDays(-1)
      ' This names the seeded campaign that has already ended, which draws
      ' InvalidParentCampaignIssue.
      campaign.ParentCampaign = "ANNUAL2000"
      campaign.Validate()
      ' The kinds are sorted by name so the comparison does not depend on the order in which the
      ' rules report them.
      Assert.Equal({"InvalidParentCampaignIssue", "InvalidStartDateIssue"}, AccountingTests.IssueKinds(campaign).OrderBy(Function(n) n))
      Assert.False(campaign.ActiveFlag)
      ' The same campaign also makes saving the collection fail.
      Assert.False(CType(all, IBusinessObjectCollection).Save())
    End Sub

    ''' <summary>
    ''' A solicitor's totals from the fundraising credits (FND_CREDIT_VW): the donations credited
    ''' to the solicitor in all and this year, an in-kind gift left out, and what the solicitor gave.
    ''' </summary>
    <Fact>
    Public Sub SolicitorTotalsTheDonationsCreditedToIt()
      Dim customers As CALNENIX.API.CustomerInfo.ICustomers = CustomerTests.GetCustomers()
      Dim donor As String = CustomerTests.AddIndividual(customers, Nothing).MasterCustomerId
      Dim solicitor As String = CustomerTests.AddIndividual(customers, Nothing).MasterCustomerId
      CustomerTests.AssertSaved(customers)
      Dim credits As IFundRaisingCredits = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingCredits"), IFundRaisingCredits)
      ' Each tuple is one credit: donor to solicitor last year for 100, this year for 40, an
      ' in-kind gift of 7 this year, and 5 given by the solicitor with no solicitor of its own.
      For Each credit As (Customer As String, Solicitor As String, Day As Date, Amount As Decimal, Type As String) In {
          (donor, solicitor, New Date(Today.Year - 1, 6, 1), 100D, "DONATION"), (donor, solicitor, New Date(Today.Year, 1, 1), 40D, "DONATION"),
          (donor, solicitor, New Date(Today.Year, 1, 1), 7D, "INKIND"), (solicitor, "", New Date(Today.Year, 1, 1), 5D, "DONATION")}
        Dim added As IFundRaisingCredit = credits.AddNew()
        added.MasterCustomerId = credit.Customer
        added.SubCustomerId = 0
        added.SolicitorMasterCustomer = credit.Solicitor
        added.SolicitorSubCustomer = 0
        added.TransactionDate = credit.Day
        added.CreditAmount = credit.Amount
        added.ProductTypeCode = credit.Type
      Next
      ' Only the first credit's issues go into the failure message.
      Assert.True(CType(credits, IBusinessObjectCollection).Save(), AccountingTests.Issues(credits(0)))

      Dim solicitors As IFundRaisingSolicitors = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingSolicitors"), IFundRaisingSolicitors)
      ' A new solicitor object with only its customer set is expected to total the stored credits
      ' without any Fill.
      Dim found As IFundRaisingSolicitor = solicitors.AddNew()
      found.SolicitorMasterCustomer = solicitor
      ' Traced through the credits: the linked total is 100 + 40 = 140 with the in-kind 7 left
      ' out, and the linked total this year is only 40. The solicitor's own gifts are the single
      ' 5, both in all and this year.
      Assert.Equal({140D, 40D, 5D, 5D}, {found.TotalDonationsLinkedToSolicitor, found.TotalDonationsYTDLinkedToSolicitor, found.SolicitorTotalDonations, found.SolicitorTotalDonationsYTD})
    End Sub

    ''' <summary>A credits collection holding a valid credit validates as valid.</summary>
    <Fact>
    Public Sub CreditsWithAValidCreditValidate()
      Dim customers As CALNENIX.API.CustomerInfo.ICustomers = CustomerTests.GetCustomers()
      Dim donor As String = CustomerTests.AddIndividual(customers, Nothing).MasterCustomerId
      CustomerTests.AssertSaved(customers)
      Dim credits As IFundRaisingCredits = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingCredits"), IFundRaisingCredits)
      Dim added As IFundRaisingCredit = credits.AddNew()
      added.MasterCustomerId = donor
      added.SubCustomerId = 0
      added.TransactionDate = Today
      added.CreditAmount = 25D
      added.ProductTypeCode = "DONATION"
      ' Only Validate is called, so nothing is written; the message shows the credit's issues if
      ' validation fails.
      Assert.True(CType(credits, IBusinessObjectCollection).Validate(), AccountingTests.Issues(added))
    End Sub

    ''' <summary>Ordinary phone numbers are taken for a temp customer's home and work phone.</summary>
    <Fact>
    Public Sub TempCustomerTakesOrdinaryPhoneNumbers()
      Dim temps As IFundRaisingTempCustomers = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingTempCustomers"), IFundRaisingTempCustomers)
      Dim temp As IFundRaisingTempCustomer = temps.AddNew()
      temp.PrimaryHomePhone = "(555) 010-0100"
      temp.PrimaryWorkPhone = "555-0199"
      ' Both numbers must come back exactly as given, not reformatted.
      Assert.Equal({"(555) 010-0100", "555-0199"}, {temp.PrimaryHomePhone, temp.PrimaryWorkPhone})
      ' No issue of any kind may be raised for these formats.
      Assert.Empty(AccountingTests.IssueKinds(temp))
    End Sub

    ''' <summary>A snapshot of product maps names their four keys in the table's key order.</summary>
    <Fact>
    Public Sub ProductMapSnapshotListsItsKeysInOrder()
      Dim maps As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingGenericProductMaps")
      ' The snapshot comes back as XML text, which is parsed below.
      Dim snapshot As String = SnapshotHelper.TakeSnapshot(maps, False)
      ' The values of the children of the root's PrimaryKeys element are compared, in document
      ' order, with the four key names.
      Assert.Equal({"FundRaisingGenericProductMapId", "OrganizationId", "OrganizationUnitId", "ProductId"}, Xml.Linq.XDocument.Parse(snapshot).Root.Element("PrimaryKeys").Elements().Select(Function(e) e.Value))
    End Sub

    ''' <summary>An event's fiscal year list, read by a copy screen and set back, is taken.</summary>
    <Fact>
    Public Sub EventTakesItsCopyFiscalYearListBack()
      Dim events As IFundRaisingEventMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingEventMasters"), IFundRaisingEventMasters)
      Dim master As IFundRaisingEventMaster = events.AddNew()
      Dim years As ICodeList = master.CopyFiscalyearList
      ' Assigning back the list just read must keep its count; no other content is compared.
      master.CopyFiscalyearList = years
      Assert.Equal(years.Count, master.CopyFiscalyearList.Count)
    End Sub

    ''' <summary>
    ''' Two recognition levels of one donor type, with different codes and the same minimum amount:
    ''' the second is refused for its duplicate minimum amount.
    ''' </summary>
    <Fact>
    Public Sub RecognitionLevelsOfOneDonorTypeNeedTheirOwnMinimumAmounts()
      Dim levels As IFundRaisingRecognitionLevels = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingRecognitionLevels"), IFundRaisingRecognitionLevels)
      ' After the loop this holds the second level, SILVER, and only that level is validated.
      Dim level As IFundRaisingRecognitionLevel = Nothing
      For Each code As String In {"GOLD", "SILVER"}
        level = CType(levels.AddNew(), IFundRaisingRecognitionLevel)
        level.RecognitionStructure = "DONORS"
        level.CustomerTypeCode = level.CustomerTypeCode.List("I").ToCodeObject()
        level.RecognitionLevelCode = code
        ' Both levels get the same minimum of 1000 under the same structure and customer type.
        level.MinimumAmount = 1000D
      Next
      level.Validate()
      ' Exactly one kind is expected: the differing level codes raise nothing, and only the
      ' repeated minimum does.
      Assert.Equal({"DuplicateMinimumAmountIssue"}, AccountingTests.IssueKinds(level))
    End Sub

    ''' <summary>
    ''' An auction item of the silent auction type shows that type's icon (db/seed.sql: option 2 of
    ''' the FND auction type code SILENT).
    ''' </summary>
    <Fact>
    Public Sub AuctionItemShowsItsAuctionTypesIcon()
      Dim items As IFundRaisingAuctionItems = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingAuctionItems"), IFundRaisingAuctionItems)
      Dim item As IFundRaisingAuctionItem = items.AddNew()
      ' Picking the seeded SILENT code is expected to set the icon from that code's option,
      ' without any save.
      item.AuctionTypeCode = item.AuctionTypeCode.List("SILENT").ToCodeObject()
      Assert.Equal("silent.png", item.AuctionTypeIcon)
    End Sub

    ''' <summary>
    ''' Two saved moves plan templates of one plan type (db/seed.sql: MAJOR): the second, renamed to
    ''' the first one's name, is refused as a duplicate.
    ''' </summary>
    <Fact>
    Public Sub MovesPlanTemplateRenamedToAnothersNameIsRefused()
      Dim templates As IFundRaisingMovesPlanTemplates = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingMovesPlanTemplates"), IFundRaisingMovesPlanTemplates)
      ' The ticks make both names new on each run, so the first save meets no earlier template.
      Dim names As String() = {"Gala" & Date.Now.Ticks, "Lunch" & Date.Now.Ticks}
      For Each name As String In names
        Dim template As IFundRaisingMovesPlanTemplate = CType(templates.AddNew(), IFundRaisingMovesPlanTemplate)
        template.MovesPlanTypeTemplateName = name
        template.MovesPlanType = template.MovesPlanType.List("MAJOR").ToCodeObject()
      Next
      ' The second template's issues supply the failure message.
      Assert.True(CType(templates, IBusinessObjectCollection).Save(), AccountingTests.Issues(CType(templates(1), IBusinessObject)))
      Dim found As IFundRaisingMovesPlanTemplates = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.FundRaisingInfo, "FundRaisingMovesPlanTemplates"), IFundRaisingMovesPlanTemplates)
      ' The second template is reloaded by its id, so the rename runs against the stored row and
      ' not the object still in the first collection.
      found.Fill(CType(templates(1), IFundRaisingMovesPlanTemplate).FundRaisingMovesPlanTemplateId)
      Dim renamed As IFundRaisingMovesPlanTemplate = CType(Assert.Single(found), IFundRaisingMovesPlanTemplate)
      ' Taking the first template's name under the same plan type is what the rule refuses.
      renamed.MovesPlanTypeTemplateName = names(0)
      renamed.Validate()
      ' Only this one kind may appear; the rename raises nothing else.
      Assert.Equal({"TemplateForPlanAlreadyExistsIssue"}, AccountingTests.IssueKinds(renamed))
    End Sub
  End Class
End Namespace

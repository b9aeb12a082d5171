Imports Xunit
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Advertising: a contract of an advertiser billed to itself, running a year from its effective
  ''' date with the frequency of its rate, saved through 006's rules and found again; one that
  ''' expires before it starts is refused.
  ''' </summary>
  Public Class AdvertisingTests
    Private Const Advertiser As String = "000000900002"

    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Private Shared Function NewContracts() As IAdvertisingContracts
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AdvertisingInfo, "AdvertisingContracts"), IAdvertisingContracts)
    End Function

    <Fact>
    Public Sub ContractIsSavedForAYearFromItsEffectiveDate()
      Dim contracts As IAdvertisingContracts = NewContracts()
      Dim contract As IAdvertisingContract = contracts.AddNew()
      contract.AdvertiserMasterCustomerId = Advertiser
      contract.AdvertiserSubCustomerId = 0
      contract.BillMasterCustomerId = Advertiser
      contract.BillSubCustomerId = 0
      contract.EffectiveDate = New Date(Date.Today.Year, 1, 1)
      ' The rate's option 1 is the contract's frequency commitment, which only the rate sets.
      contract.RateCode = contract.RateCode.List("X6").ToCodeObject()
      contract.FrequencyCommitment = 1D
      Assert.Equal(6D, contract.FrequencyCommitment)
      Assert.Equal(New Date(Date.Today.Year, 12, 31), contract.ExpirationDate)
      Assert.True(contracts.Save(), AccountingTests.Issues(contract))

      Dim found As IAdvertisingContracts = NewContracts()
      found.Filter.Add("ContractId", CStr(contract.ContractId))
      found.Fill()
      Dim saved As IAdvertisingContract = CType(Assert.Single(found), IAdvertisingContract)
      Assert.Equal(Advertiser, saved.AdvertiserMasterCustomerId)
      Assert.Equal("ACTIVE", saved.ContractStatusCodeString)
      Assert.Equal(6D, saved.FrequencyCommitment)

      saved.ExpirationDate = saved.EffectiveDate.AddDays(-1)
      Assert.False(found.Save())
      Assert.Contains("InvalidExpirationDateIssue", AccountingTests.IssueKinds(saved))
    End Sub

    ''' <summary>
    ''' The pricing summary of the seed's contract 990001, computed over its insertion order IO1:
    ''' a master product line of 500.00 (invoiced, 200.00 paid) and a surcharge of 50.00 (not
    ''' invoiced) come to 550.00, of which 350.00 is left to pay and 50.00 to invoice.
    ''' </summary>
    <Fact>
    Public Sub ContractPriceSummaryTotalsItsInsertionOrders()
      Dim organizationUnit As API.ApplicationInfo.IApplicationOrganizationUnit = API.CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit("CALNENIX", "CALNENIX")
      organizationUnit.AssignValuesForPriceSummary("", Date.MinValue, Date.MinValue, 990001L)
      Dim summary As API.Core.IPriceSummary = organizationUnit.PriceSummary
      Assert.Equal("Insertion Orders Pricing Summary - Contract ID: 990001", summary.CaptionString)
      Assert.Equal(1, summary.NumberofContracts)
      Assert.Equal(1, summary.NumberofInsertionOrders)
      Assert.Equal(1, summary.NumberofOrderLinesForMasterProducts)
      Assert.Equal(1, summary.NumberofOrderLinesForSurcharges)
      Assert.Equal(500D, summary.MasterProductsTotalLineTotals)
      Assert.Equal(50D, summary.SurchargesTotalLineTotals)
      Assert.Equal(550D, summary.OrdersTotalLineTotals)
      Assert.Equal(200D, summary.OrdersTotalPayments)
      Assert.Equal(350D, summary.OrdersTotalBalance)
      Assert.Equal(50D, summary.OrdersTotalUninvoicedBalance)
    End Sub
  End Class
End Namespace

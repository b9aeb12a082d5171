Imports Xunit
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.Base.MarketingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A marketing list set up in the back office: a new list is numbered and owned by the user, its
  ''' creation method sets its usage limit and source, a used channel needs a limit and the list
  ''' may not expire before it was made.
  ''' </summary>
  Public Class MarketingTests
    Private Shared Function GetLists() As IMarketingListMasters
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MarketingInfo, "MarketingListMasters"), IMarketingListMasters)
    End Function

    <Fact>
    Public Sub NewListTakesItsMethodsLimitsAndSaves()
      Dim lists As IMarketingListMasters = GetLists()
      Dim list As IMarketingListMaster = lists.AddNew()
      Assert.Equal("ADMIN", list.ListOwner)
      Assert.Equal("NONE", list.RegenerationFrequencyCodeString)
      list.Description = "Spring mailing"
      list.CreationMethodCodeString = "LIST_SERV"
      Assert.Equal("LIMITED", list.UsageLimitCodeString)
      Assert.Equal("MILEREL", list.ListSourceCodeString)
      list.MailUseFlag = True
      list.ListExpirationDate = Date.Today.AddDays(-1)

      Assert.False(lists.Save())
      Dim issues As IEnumerable(Of Object) = lists.ValidationIssues.Cast(Of Object)()
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidUsageLimitValueIssue)
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidExpirationDateIssue)
      list.MailUseNumber = 2
      list.ListExpirationDate = Date.Today.AddYears(1)
      CustomerTests.AssertSaved(lists)

      Dim found As IMarketingListMasters = GetLists()
      found.Filter.Add("ListCode", list.ListCode)
      found.Fill()
      Dim saved As IMarketingListMaster = Assert.Single(found.Cast(Of IMarketingListMaster)())
      Assert.Equal("LIMITED", saved.UsageLimitCodeString)
      Assert.True(saved.MailUseFlag)
      Assert.Equal(2, saved.MailUseNumber)
    End Sub

    <Fact>
    Public Sub ServiceListTurnedImportTakesItsCategory()
      Dim list As IMarketingListMaster = GetLists().AddNew()
      list.CreationMethodCodeString = "LIST_SERV"
      list.CreationMethodCodeString = "LIST_IMPORT"
      list.ListCategory = "Trade show"
      Assert.Equal("Trade show", list.ListCategory)
    End Sub

    <Fact>
    Public Sub SavedListPassesItsNewLimitToItsEntries()
      Dim lists As IMarketingListMasters = GetLists()
      Dim list As IMarketingListMaster = lists.AddNew()
      list.Description = "Autumn mailing"
      list.CreationMethodCodeString = "LIST_SERV"
      list.MailUseFlag = True
      list.MailUseNumber = 2
      list.ListExpirationDate = Date.Today.AddYears(1)
      Dim entry As IMarketingListDetail = list.Details.AddNew()
      entry.MasterCustomerId = "000000000902"
      CustomerTests.AssertSaved(lists)

      list.MailUseNumber = 5
      CustomerTests.AssertSaved(lists)
      Assert.Equal(5, entry.MailUseNumber)
    End Sub

    ''' <summary>
    ''' An entry whose deletability is read twice (a grid shows it, a check asks again) and that is
    ''' then removed takes one entry off its list's counts.
    ''' </summary>
    <Fact>
    Public Sub RemovedEntryLeavesTheListCountsOnce()
      Dim lists As IMarketingListMasters = GetLists()
      Dim list As IMarketingListMaster = lists.AddNew()
      list.Description = "Winter mailing"
      list.CreationMethodCodeString = "LIST_SERV"
      list.ListExpirationDate = Date.Today.AddYears(1)
      Dim entry As IMarketingListDetail = list.Details.AddNew()
      entry.MasterCustomerId = "000000000902"
      list.Details.AddNew().MasterCustomerId = "ORDERCUST001"
      CustomerTests.AssertSaved(lists)
      Assert.Equal({2L, 2L}, {list.RecordsUploaded, list.CustomersReferenced})
      Assert.True(entry.CanDelete AndAlso entry.CanDelete)
      list.Details.Remove(entry)
      Assert.Equal({1L, 1L}, {list.RecordsUploaded, list.CustomersReferenced})
    End Sub
  End Class
End Namespace

' Tests the membership area against the live database through the global collection factory: dues
' schedules, member groups, membership products with an order, and member directory setups. Each
' test connects first, builds objects with a collection's AddNew and saves that collection. Most
' tests then read the objects back through a fresh collection filtered by key, so the asserts
' check what was stored rather than what is in memory. Helpers on CustomerTests, OrderTests,
' ProductTests and AccountingTests assert saves, add customers, orders and products, and render
' issues as text. Codes such as REGULAR, MEMBER and product 90010 are expected from the seed.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Base.MembershipInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' A membership dues schedule set up in the back office: its details' basis ranges may not
  ''' overlap, a maximum amount may not fall below the minimum, and the approach is fixed once
  ''' details exist.
  ''' </summary>
  Public Class MembershipTests
    ''' <summary>
    ''' Connects before asking for the collection, so either test can call it first; each call
    ''' returns a separate collection, which lets the read-back avoid the one that was saved.
    ''' </summary>
    Private Shared Function GetSchedules() As IMembershipDuesSchedules
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipDuesSchedules"), IMembershipDuesSchedules)
    End Function

    <Fact>
    Public Sub DuesScheduleKeepsItsRangesApartAndSaves()
      Dim schedules As IMembershipDuesSchedules = GetSchedules()
      Dim schedule As IMembershipDuesSchedule = schedules.AddNew()
      schedule.Description = "Dues by income"
      schedule.BasisCategoryCodeString = "INCOME"
      schedule.BasisTypeCodeString = "VALUE"
      schedule.ScheduleApproachCodeString = "SCHEDULE"
      Dim low As IMembershipDuesScheduleDetail = schedule.Details.AddNew()
      ' The low detail covers 0 to 100, and a MaxAmount of 5 below its MinAmount of 10 is what the
      ' amount issue is expected for.
      low.BasisFrom = 0 : low.BasisTo = 100 : low.DuesAmount = 50 : low.MinAmount = 10 : low.MaxAmount = 5
      Dim high As IMembershipDuesScheduleDetail = schedule.Details.AddNew()
      ' The high detail starts at 50, inside the low range of 0 to 100, so the two ranges overlap
      ' and the basis issue is expected.
      high.BasisFrom = 50 : high.BasisTo = 200 : high.DuesAmount = 80
      ' Details now exist, so the approach change must be refused and the value stay SCHEDULE.
      schedule.ScheduleApproachCodeString = "COMMISSION"
      Assert.Equal("SCHEDULE", schedule.ScheduleApproachCodeString)

      ' Save returns False with both issues collected at once; casting to Object lets
      ' Assert.Contains test each issue by its type.
      Assert.False(schedules.Save())
      Dim issues As IEnumerable(Of Object) = schedules.ValidationIssues.Cast(Of Object)()
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidScheduleAmountIssue)
      Assert.Contains(issues, Function(i) TypeOf i Is InvalidScheduleBasisIssue)
      ' A MaxAmount of 20 is no longer below 10, and 101 starts past the low range's 100, so both
      ' issues clear and the same collection saves.
      low.MaxAmount = 20
      high.BasisFrom = 101
      CustomerTests.AssertSaved(schedules)

      Dim found As IMembershipDuesSchedules = GetSchedules()
      ' The filter on the new ScheduleId makes the fill return only this run's schedule.
      found.Filter.Add("ScheduleId", schedule.ScheduleId)
      found.Fill()
      ' Assert.Single requires exactly one schedule; the details are sorted by BasisFrom so the
      ' comparison does not depend on the order they come back in.
      Dim details As IMembershipDuesScheduleDetail() = Assert.Single(found.Cast(Of IMembershipDuesSchedule)()).Details.Cast(Of IMembershipDuesScheduleDetail)().OrderBy(Function(d) d.BasisFrom).ToArray()
      Assert.Equal({0D, 101D}, details.Select(Function(d) d.BasisFrom))
      Assert.Equal(10D, details(0).MinAmount)
    End Sub

    ''' <summary>
    ''' A schedule of one detail open at the top (from 100, BasisTo left 0) saves.
    ''' </summary>
    <Fact>
    Public Sub SingleDuesDetailOpenAtTheTopSaves()
      Dim schedules As IMembershipDuesSchedules = GetSchedules()
      Dim schedule As IMembershipDuesSchedule = schedules.AddNew()
      schedule.Description = "Dues above 100"
      schedule.BasisCategoryCodeString = "INCOME"
      schedule.BasisTypeCodeString = "VALUE"
      schedule.ScheduleApproachCodeString = "SCHEDULE"
      Dim only As IMembershipDuesScheduleDetail = schedule.Details.AddNew()
      ' BasisTo is never set, so the save must accept a range with no upper end.
      only.BasisFrom = 100 : only.DuesAmount = 50
      CustomerTests.AssertSaved(schedules)
    End Sub

    ''' <summary>
    ''' A new member group takes the code it is given and is saved under it.
    ''' </summary>
    <Fact>
    Public Sub NewMemberGroupTakesItsCodeAndSaves()
      Core.DataAccessTests.Connect()
      Dim groups As IMembershipGroups = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipGroups"), IMembershipGroups)
      Dim group As IMembershipGroup = groups.AddNew()
      ' An eight-character random hex suffix, upper-cased after "G", keeps reruns from colliding
      ' with a group code saved by an earlier run.
      Dim code As String = "G" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
      group.MemberGroup = code
      group.Description = "Student members"
      ' With ValidateCode off, "MONTH" is taken without being checked against the code list.
      group.ProrationIntervalCode.ValidateCode = False
      group.ProrationIntervalCode.Code = "MONTH"
      Assert.Equal(code, group.MemberGroup)
      CustomerTests.AssertSaved(groups)
      Dim found As IMembershipGroups = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipGroups"), IMembershipGroups)
      ' The description is read through a second collection found by the generated code, not the
      ' collection that was saved.
      Assert.Equal("Student members", CType(CType(found, IBusinessObjectCollection).FindObject("MemberGroup", code), IMembershipGroup).Description)
    End Sub

    ''' <summary>
    ''' The membership job on the seed's codes: a new membership product of the REGULAR group takes
    ''' the group's start and end masks and saves; a member's order of the seeded membership MEMBER
    ''' (100.00 a year on LIST/STD) is priced, runs from the order date to the end of the month
    ''' before it a year on, and reads back.
    ''' </summary>
    <Fact>
    Public Sub MembershipProductIsSavedAndAMembershipOrdered()
      Core.DataAccessTests.Connect()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = ProductTests.AddProduct(products, "MBR", "Regular membership", "REGULAR")
      ' List(...).ToCodeObject() takes the code object from its list of valid codes instead of
      ' setting a bare string.
      product.ProductTypeCode = product.ProductTypeCode.List("I").ToCodeObject()
      Dim membership As IMembershipProduct = product.MembershipProduct
      membership.MemberGroup = membership.MemberGroup.List("REGULAR").ToCodeObject()
      membership.Level1 = "REGULAR" : membership.Level2 = "ALL" : membership.Level3 = "ALL"
      membership.Description = "Regular membership"
      Assert.True(products.Save(), AccountingTests.Issues(product))
      Dim saved As IMembershipProduct = ProductTests.Find(product.ProductCode).MembershipProduct
      ' The masks are never set here; TODAY and 1YRMINUS are expected to come from the REGULAR
      ' group on save, and comparing one array shows all three values when it fails.
      Assert.Equal({"REGULAR", "TODAY", "1YRMINUS"}, {saved.MemberGroupString, saved.DefaultStartMaskString, saved.DefaultEndMaskString})

      Dim customers As API.CustomerInfo.ICustomers = CustomerTests.GetCustomers()
      Dim member As API.CustomerInfo.ICustomer = CustomerTests.AddIndividual(customers, Nothing)
      CustomerTests.AssertSaved(customers)
      Dim orders As IOrderMasters = OrderTests.NewOrders()
      ' Orders one of product 90010 for the new member; OrderTests.NewOrder sets the ship-to
      ' customer and adds the priced line.
      Dim order As IOrderMaster = OrderTests.NewOrder(orders, 90010, 1, customerId:=member.MasterCustomerId)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Dim found As IOrderMasters = OrderTests.NewOrders()
      found.Fill(order.OrderNumber)
      Dim ordered As IOrderDetail = Assert.Single(found(0).Details.Cast(Of IOrderDetail)())
      ' Both the order header and its only line must ship to the member.
      Assert.Equal({member.MasterCustomerId, member.MasterCustomerId}, {found(0).ShipMasterCustomerId, ordered.ShipMasterCustomerId})
      Assert.Equal({"MEMBER", "LIST/STD", "IMMEDIATE"}, {ordered.ProductCode, ordered.RateStructureString & "/" & ordered.RateCodeString, ordered.PayFrequencyCodeString})
      Assert.Equal(100D, ordered.BaseTotalAmount)
      Assert.Equal(order.OrderDate.Date, ordered.CycleBeginDate)
      ' The end is the first of the begin month a year on, less one day: an order on the 15th of
      ' March runs to the last day of February.
      Assert.Equal(New Date(ordered.CycleBeginDate.Year + 1, ordered.CycleBeginDate.Month, 1).AddDays(-1), ordered.CycleEndDate)
    End Sub

    ''' <summary>
    ''' A member directory setup synced from its search and detail procedures takes their inputs
    ''' (not the schema-only switch), result columns and detail sections, and reads them back.
    ''' </summary>
    <Fact>
    Public Sub DirectorySetupSyncsItsSearchResultAndDetailFromTheProcedures()
      Core.DataAccessTests.Connect()
      Dim setups As IMembershipDirSetupList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipDirSetupList"), IMembershipDirSetupList)
      Dim setup As IMembershipDirSetup = setups.AddNew()
      setup.DirectoryCode = "DIR" & Guid.NewGuid().ToString("N").Substring(0, 8)
      setup.DirectoryTitle = "Members " & setup.DirectoryCode
      setup.SearchSpName = "usp_MemberDirectory_Search"
      setup.DetailSpName = "usp_MemberDirectory_Detail_Search"
      setup.GobuttonText = "Go"
      setup.MaxResultsPerSearch = 50
      ' The setup is saved before syncing and again after, so the lists the sync fills are written
      ' with it.
      Assert.True(setups.Save(), AccountingTests.Issues(setup))
      setup.SyncDirectorySetup()
      Assert.True(setups.Save(), AccountingTests.Issues(setup))

      Dim found As IMembershipDirSetupList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipDirSetupList"), IMembershipDirSetupList)
      found.Filter.Add("DirectoryCode", setup.DirectoryCode)
      found.Fill()
      Dim saved As IMembershipDirSetup = Assert.Single(found.Cast(Of IMembershipDirSetup)())
      Dim inputs As String() = saved.SearchParameterList.Cast(Of IMembershipDirSetupSearch)().Select(Function(p) p.ParameterName).ToArray()
      ' The search procedure's inputs, less @SCHEMA_ONLY, number 19; this count and the 11 columns
      ' and 14 section columns below follow from the procedures' definitions.
      Assert.Equal(19, inputs.Length)
      Assert.Contains("@IP_SEARCH_TEXT", inputs)
      Assert.Contains("@IP_CITY", inputs)
      Assert.DoesNotContain("@SCHEMA_ONLY", inputs)
      Dim columns As String() = saved.ResultParameterList.Cast(Of IMembershipDirSetupResult)().Select(Function(r) r.ColumnName).ToArray()
      Assert.Equal(11, columns.Length)
      Assert.Contains("MASTER_CUSTOMER_ID", columns)
      Assert.Contains("LABEL_NAME", columns)
      Dim section As IMembershipDirSetupDetailSection = Assert.Single(saved.DetailSectionParameterList.Cast(Of IMembershipDirSetupDetailSection)())
      Assert.Equal("MEMBER", section.TableName)
      Assert.Equal(14, section.SectionDetailParameterList.Count)
    End Sub

    ''' <summary>
    ''' A saved directory setup synced again keeps its detail section, titled apart from its
    ''' table, with the section's columns; edited, it is no duplicate of its own row.
    ''' </summary>
    <Fact>
    Public Sub SavedDirectorySetupIsSyncedAgainAndEdited()
      Core.DataAccessTests.Connect()
      Dim setups As IMembershipDirSetupList = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.MembershipInfo, "MembershipDirSetupList"), IMembershipDirSetupList)
      Dim setup As IMembershipDirSetup = setups.AddNew()
      setup.DirectoryCode = "DIR" & Guid.NewGuid().ToString("N").Substring(0, 8)
      setup.DirectoryTitle = "Members " & setup.DirectoryCode
      setup.SearchSpName = "usp_MemberDirectory_Search"
      setup.DetailSpName = "usp_MemberDirectory_Detail_Search"
      setup.GobuttonText = "Go"
      Assert.True(setups.Save(), AccountingTests.Issues(setup))
      setup.SyncDirectorySetup()
      ' The first sync makes exactly one detail section, whose title is then edited.
      Dim section As IMembershipDirSetupDetailSection = Assert.Single(setup.DetailSectionParameterList.Cast(Of IMembershipDirSetupDetailSection)())
      section.SectionTitle = "Member details"
      Assert.True(setups.Save(), AccountingTests.Issues(setup))
      ' Syncing an already saved setup must keep the one section with its edited title and its 14
      ' columns rather than add a second section.
      setup.SyncDirectorySetup()
      Assert.True(setups.Save(), AccountingTests.Issues(setup))
      section = Assert.Single(setup.DetailSectionParameterList.Cast(Of IMembershipDirSetupDetailSection)())
      Assert.Equal("Member details", section.SectionTitle)
      Assert.Equal(14, section.SectionDetailParameterList.Count)

      setup.GobuttonText = "Search"
      ' After an edit, validation must not report the setup's own saved DirectoryCode as a
      ' duplicate.
      setup.Validate()
      Assert.DoesNotContain("DuplicateDirectoryCodeIssue", AccountingTests.IssueKinds(setup))
    End Sub
  End Class
End Namespace

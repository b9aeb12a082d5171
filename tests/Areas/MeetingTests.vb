Imports Xunit
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects

Namespace Areas
  ''' <summary>
  ''' Meetings: a meeting product with its dates and capacity, saved through 006's rules with the
  ''' product that holds it, and registered for.
  ''' </summary>
  Public Class MeetingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>
    ''' A new meeting takes its account and revenue distribution from the meeting subsystem's
    ''' defaults (db/seed.sql); priced on a rate that is not web-only and validated, it is
    ''' registered for by two new customers.
    ''' </summary>
    <Fact>
    Public Sub MeetingIsSavedWithItsDatesAndCapacityAndRegisteredFor()
      Dim products As IProducts = ProductTests.NewProducts()
      Dim product As IProduct = ProductTests.AddProduct(products, "MTG", "Annual meeting")
      Dim code As String = product.ProductCode
      Assert.Equal("M", product.ProductTypeCodeString)
      Dim meeting As IMeetingProduct = product.MeetingProduct
      meeting.StartDate = Date.Today.AddDays(60).AddHours(9)
      meeting.EndDate = Date.Today.AddDays(62).AddHours(17)
      meeting.Capacity = 200
      Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      rate.EcommerceFlag = False
      rate.PricingList.CreateNewPrice(Date.Today).Price = 40D
      Assert.True(product.ValidateProduct(True), AccountingTests.Issues(product))
      Assert.True(products.Save(), AccountingTests.Issues(product) & " " & AccountingTests.Issues(meeting))

      Dim saved As IProduct = ProductTests.Find(code)
      Assert.Equal(200, saved.MeetingProduct.Capacity)
      Assert.Equal(Date.Today.AddDays(60).AddHours(9), saved.MeetingProduct.StartDate)
      Assert.Equal({"1200", "01", "INVOICE"}, {saved.Accounts(0).ARAccountString, saved.Accounts(0).ARAccountCompanyNumber, saved.Accounts(0).RevenueRecogMethodCodeString})
      Dim distribution As IProductRevenueDistribution = Assert.Single(saved.RevenueDistributionMasters(0).RevenueAccounts.Cast(Of IProductRevenueDistribution)())
      Assert.Equal({"PERCENT", "4000", "2400"}, {distribution.DistributionMethodCodeString, distribution.RevenueAccount, distribution.DeferredAccount})

      Dim customers As ICustomers = CustomerTests.GetCustomers()
      Dim registrants As ICustomer() = {CustomerTests.AddIndividual(customers, Nothing), CustomerTests.AddIndividual(customers, Nothing)}
      CustomerTests.AssertSaved(customers)
      Dim orders As IOrderMasters = OrderTests.NewOrders()
      For Each registrant As ICustomer In registrants
        OrderTests.NewOrder(orders, product.ProductId, 1, customerId:=registrant.MasterCustomerId)
      Next
      CustomerTests.AssertSaved(orders)
      For Each order As IOrderMaster In orders
        Dim found As IOrderMasters = OrderTests.NewOrders()
        found.Fill(order.OrderNumber)
        Dim line As IOrderDetail = Assert.Single(Assert.Single(found.Cast(Of IOrderMaster)()).Details.Cast(Of IOrderDetail)())
        Assert.Equal({CDec(product.ProductId), 40D}, {CDec(line.ProductId), line.ActualTotalAmount})
      Next
    End Sub

    ''' <summary>
    ''' A session at the top level and a session whose parent meeting does not exist are refused.
    ''' </summary>
    <Fact>
    Public Sub MeetingTypesAndParentsAreChecked()
      Dim topSession As IProduct = ProductTests.AddProduct(ProductTests.NewProducts(), "MTG", "Annual meeting")
      topSession.ProductTypeCode = topSession.ProductTypeCode.List("S").ToCodeObject()
      topSession.Validate()
      Assert.Contains("InvalidMeetingProductTypeIssue", AccountingTests.IssueKinds(topSession))

      Dim orphan As IProduct = ProductTests.AddProduct(ProductTests.NewProducts(), "MTG", "Annual meeting", "NOMEETING")
      orphan.ProductTypeCode = orphan.ProductTypeCode.List("S").ToCodeObject()
      orphan.Validate()
      Assert.Equal({"XBTParentProductIssues"}, AccountingTests.IssueKinds(orphan))
    End Sub

    ''' <summary>
    ''' The ACS run of a meeting (db/seed.sql: 94200, the ACS mailer id) over its registrants gives
    ''' each registrant's address detail a key line of its own and leaves no staged rows.
    ''' </summary>
    <Fact>
    Public Sub AcsRunGivesEachRegistrantsAddressItsKeyLine()
      Dim customers As ICustomers = CustomerTests.GetCustomers()
      Dim registrants As ICustomer() = {CustomerTests.AddIndividual(customers, Nothing), CustomerTests.AddIndividual(customers, Nothing)}
      CustomerTests.AssertSaved(customers)
      Dim orders As IOrderMasters = OrderTests.NewOrders()
      For Each registrant As ICustomer In registrants
        OrderTests.NewOrder(orders, 94200, 1, customerId:=registrant.MasterCustomerId)
      Next
      CustomerTests.AssertSaved(orders)

      Dim meetings As IMeetingProducts = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingProducts"), IMeetingProducts)
      meetings.Filter.Add("ProductId", "94200")
      meetings.Fill()
      meetings.GetRegistrants(94200, "A", False)
      Assert.True(meetings(0).ProcessRecordsForACS())

      Dim keyLines As New List(Of Long)
      For Each registrant As ICustomer In registrants
        Dim request As New SelectRequest("CUS_ADDRESS_VW")
        request.Tables.Add("CUS_ADDRESS_VW").ResultColumns.Add("CURRENT_KEY_LINE_ID")
        request.Parameters.Add("CUS_ADDRESS_VW", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", registrant.MasterCustomerId)
        keyLines.Add(CLng([Global].App.Execute(New QueryRequest(request)).DataSet.Tables(0).Rows.Cast(Of DataRow)().Single()(0)))
      Next
      Assert.Equal(2, keyLines.Distinct().Count())
      Dim staged As New SelectRequest("TRS_PROCESSEDRECORD_FOR_ACS")
      staged.Tables.Add("TRS_PROCESSEDRECORD_FOR_ACS")
      Assert.Empty([Global].App.Execute(New QueryRequest(staged)).DataSet.Tables(0).Rows)
    End Sub

    ''' <summary>
    ''' Two meetings book one room of the Grand Hall (000000910001), at 9:00 and at 14:00; the
    ''' second one's saved schedule moved to 10:00 is refused, as the first holds the room then.
    ''' </summary>
    <Fact>
    Public Sub SavedScheduleMovedOntoABookedRoomIsRefused()
      Const Hall As String = "000000910001"
      Dim facilities As ICustomerFacilities = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CustomerInfo, "CustomerFacilities"), ICustomerFacilities)
      facilities.Filter.Add("FacilityMasterCustomer", Hall)
      facilities.Fill()
      Dim facility As ICustomerFacility = If(facilities.Count = 0, facilities.AddNew(), facilities(0))
      facility.FacilityMasterCustomer = Hall
      Dim room As IMeetingFacilityRoom = facility.MeetingFacilityRooms.AddNew()
      room.FacilityRoomId = "R" & Guid.NewGuid().ToString("N").Substring(0, 8)
      room.Description = "Ballroom"
      room.RoomTypeCode = room.RoomTypeCode.List("HALL").ToCodeObject()
      CustomerTests.AssertSaved(facilities)
      Dim day As Date = Date.Today.AddDays(90)
      Dim code As String = Nothing
      For Each hour As Integer In {9, 14}
        Dim products As IProducts = ProductTests.NewProducts()
        Dim product As IProduct = ProductTests.AddProduct(products, "MTG", "Meeting at " & hour)
        code = product.ProductCode
        Dim meeting As IMeetingProduct = product.MeetingProduct
        meeting.StartDate = day.AddHours(8)
        meeting.EndDate = day.AddHours(18)
        meeting.EnforceMasterBlockFlag = True
        Dim rate As IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
        rate.EcommerceFlag = False
        rate.PricingList.CreateNewPrice(Date.Today).Price = 40D
        Dim schedule As IMeetingRoomScheduleMaster = meeting.RoomScheduleMasters.AddNew()
        schedule.FacilityMasterCustomer = Hall
        schedule.FacilityRoomID.Code = room.FacilityRoomId
        schedule.StartDate = day.AddHours(hour)
        schedule.EndDate = day.AddHours(hour + 2)
        Assert.True(product.ValidateProduct(True), AccountingTests.Issues(product))
        Assert.True(products.Save(), AccountingTests.Issues(product) & " " & AccountingTests.Issues(schedule))
      Next

      Dim saved As IMeetingRoomScheduleMaster = ProductTests.Find(code).MeetingProduct.RoomScheduleMasters(0)
      saved.Validate()
      Assert.DoesNotContain("RoomAlreadyBlockedIssue", AccountingTests.IssueKinds(saved))
      saved.StartDate = day.AddHours(10)
      saved.EndDate = day.AddHours(12)
      saved.Validate()
      Assert.Contains("RoomAlreadyBlockedIssue", AccountingTests.IssueKinds(saved))
    End Sub

    ''' <summary>A room schedule without a product takes no paid option line, with an issue.</summary>
    <Fact>
    Public Sub ScheduleWithoutProductTakesNoOptionLine()
      Dim schedule As IMeetingRoomScheduleMaster = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters").AddNew(), IMeetingRoomScheduleMaster)
      Assert.Equal(0, schedule.CreateOptionsOrderDetail(0))
      Assert.Contains("InvalidUserActionIssue", AccountingTests.IssueKinds(schedule))
    End Sub

    ''' <summary>
    ''' A room schedule linked to an order line that does not exist (db/seed.sql: HOTEL1 has line 1
    ''' only) is refused with an issue.
    ''' </summary>
    <Fact>
    Public Sub ScheduleLinkedToMissingOrderLineIsRefused()
      Dim schedule As IMeetingRoomScheduleMaster = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters").AddNew(), IMeetingRoomScheduleMaster)
      Assert.False(schedule.LinkReservationToExistingOrder("HOTEL1", 2))
      Assert.Contains("InvalidUserActionIssue", AccountingTests.IssueKinds(schedule))
    End Sub

    ''' <summary>
    ''' A room whose rental product (db/seed.sql: 94210) has an option product and no food service
    ''' product offers options and no food services.
    ''' </summary>
    <Fact>
    Public Sub ScheduleTellsOptionAndFoodServiceProductsApart()
      Dim schedule As IMeetingRoomScheduleMaster = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters").AddNew(), IMeetingRoomScheduleMaster)
      schedule.ProductId = 94210
      Assert.Equal({1, 0}, {schedule.PaidOptionsList.Count, schedule.PaidFoodServicesList.Count})
      Assert.True(schedule.IsOptionProductAvailable)
      Assert.False(schedule.IsFoodServiceProductAvailable)
    End Sub

    ''' <summary>
    ''' The saved conference schedule (db/seed.sql: 990001) given a product id that no product has
    ''' is refused with an invalid product issue.
    ''' </summary>
    <Fact>
    Public Sub SavedScheduleGivenAnUnknownProductIsRefused()
      Dim schedules As IMeetingRoomScheduleMasters = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters"), IMeetingRoomScheduleMasters)
      schedules.Filter.Add("MeetingRoomScheduleMasterId", "990001")
      schedules.Fill()
      Dim schedule As IMeetingRoomScheduleMaster = schedules(0)
      schedule.ProductId = 99999999
      schedule.Validate()
      Assert.Contains("InvalidProductCodeIssue", AccountingTests.IssueKinds(schedule))
    End Sub

    ''' <summary>
    ''' A room schedule of the room rental (db/seed.sql: 94210) with a bill customer, linked to the
    ''' rental's line on order ROOM1, is linked to that order alone.
    ''' </summary>
    <Fact>
    Public Sub ScheduleWithProductAndBillCustomerIsLinkedToTheExistingOrderAlone()
      Dim schedule As IMeetingRoomScheduleMaster = CType(ProgramTests.Area(NamespaceEnum.MeetingInfo, "MeetingRoomScheduleMasters").AddNew(), IMeetingRoomScheduleMaster)
      schedule.ProductId = 94210
      schedule.BillMasterCustomerId = "ORDERCUST001"
      Assert.True(schedule.LinkReservationToExistingOrder("ROOM1", 1), AccountingTests.Issues(schedule))
      Assert.Equal("ROOM1", Assert.Single(schedule.OrderMasters.Cast(Of IOrderMaster)()).OrderNumber)
    End Sub
  End Class
End Namespace

Imports Xunit
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Stubs
Imports CALNENIX.ThirdPartyInterfaces.HotelReservation

Namespace Areas
  ''' <summary>
  ''' Orders as the program takes them, through Global's collection with 006's rules: the seed's
  ''' customer ORDERCUST001 orders its handbook (90001, 25.00) and workbook (90002, 10.00, sold
  ''' only with the handbook) on rate LIST/STD, which is not offered on the web.
  ''' </summary>
  Public Class OrderTests
    Private Const Customer As String = "ORDERCUST001"
    Private Const Handbook As Long = 90001
    Private Const Workbook As Long = 90002
    Private Const Guide As Long = 90004

    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Friend Shared Function NewOrders() As IOrderMasters
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
    End Function

    ''' <summary>A new order for the customer, with a line of the product as CreateNewOrder adds it.</summary>
    Friend Shared Function NewOrder(orders As IOrderMasters, product As Long, quantity As Long, Optional method As String = "MAIL", Optional customerId As String = Customer) As IOrderMaster
      Dim order As IOrderMaster = orders.AddNew()
      order.OrderMethodCodeString = method
      SetCustomer(order, customerId)
      AddLine(order, product, quantity)
      Return order
    End Function

    Private Shared Sub SetCustomer(order As IOrderMaster, id As String)
      order.ShipMasterCustomerId = id
      order.ShipSubCustomerId = 0
    End Sub

    Friend Shared Function AddLine(order As IOrderMaster, product As Long, quantity As Long) As IOrderDetail
      Dim line As IOrderDetail = order.Details.AddNew()
      line.PreventRecursion = True
      line.ProductId = product
      line.OrderQuantity = quantity
      line.PreventRecursion = False
      order.AddProduct(line)
      Return line
    End Function

    ''' <summary>
    ''' The job: the line ships to the order's customer, is priced from the product's rate, shipped
    ''' at once (the book is not kept in stock), invoiced on save with its due date 30 days on (the
    ''' organization's credit terms) and posted as a sales transaction, which the order owes; the
    ''' order reads back by its number.
    ''' </summary>
    <Fact>
    Public Sub OrderIsPricedInvoicedSavedAndReadBack()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, Handbook, 2)
      order.Validate()
      Assert.True(order.ValidationIssues.Count = 0, AccountingTests.Issues(order))
      Assert.True(orders.Save(), AccountingTests.Issues(order))

      Dim found As IOrderMasters = NewOrders()
      found.Fill(order.OrderNumber)
      Dim saved As IOrderMaster = Assert.Single(found.Cast(Of IOrderMaster)())
      Assert.Equal({"A", Customer, Customer}, {saved.OrderStatusCodeString, saved.ShipMasterCustomerId, saved.BillMasterCustomerId})
      Dim line As IOrderDetail = Assert.Single(saved.Details.Cast(Of IOrderDetail)())
      Assert.Equal({"1", Customer, "LIST/STD", "A", "P"}, {CStr(line.OrderLineNumber), line.ShipMasterCustomerId, line.RateStructureString & "/" & line.RateCodeString, line.LineStatusCodeString, line.FulfillStatusCodeString})
      Assert.Equal({2D, 25D, 50D}, {line.OrderQuantity, line.BaseUnitPrice, line.BaseTotalAmount})
      Assert.Matches("^[0-9]{10}$", line.InvoiceNumber)
      Assert.Equal(line.InvoiceDate.AddDays(30), line.DueDate)
      Dim sale As IARTransaction = Assert.Single(saved.Transactions.Cast(Of IARTransaction)())
      Assert.Equal({"4", line.InvoiceNumber}, {sale.TransactionTypeCodeString, sale.InvoiceNumber})
      Assert.Equal({50D, 50D}, {sale.ActualAmount, saved.OrderBalance})
    End Sub

    ''' <summary>A line of a product the customer already holds on a saved order counts as registered.</summary>
    <Fact>
    Public Sub ProductOnASavedOrderCountsAsAlreadyRegistered()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, Handbook, 1)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Assert.True(NewOrder(NewOrders(), Handbook, 1).Details(0).IsExhibitionAlreadyRegistered)
    End Sub

    ''' <summary>
    ''' A new quantity on a priced line reprices it; the order's totals follow its lines.
    ''' </summary>
    <Fact>
    Public Sub ChangedQuantityRepricesTheLine()
      Dim order As IOrderMaster = NewOrder(NewOrders(), Handbook, 1)
      Dim line As IOrderDetail = order.Details(0)
      Assert.Equal(25D, line.BaseTotalAmount)
      line.OrderQuantity = 3
      Assert.Equal(75D, line.BaseTotalAmount)
      AddLine(order, Workbook, 1)
      Assert.Equal(85D, order.TotalOrderAmount)
    End Sub

    ''' <summary>
    ''' A shopping-cart order shipping to 02110, USA, with a line of the guide, whose account forces
    ''' VAT and whose tax category has no sales tax row: the line is charged its VAT of 20%, 5.00 on
    ''' 25.00, and no sales tax.
    ''' </summary>
    <Fact>
    Public Sub ForcedVatIsChargedWhereNoSalesTaxApplies()
      Dim line As IOrderDetail = AddLine(NewCartOrder(), Guide, 1)
      Assert.Equal({5D, 0D}, {line.BaseVatTaxAmount, line.BaseSalesTaxAmount})
    End Sub

    ''' <summary>
    ''' A second line of the guide on the same shopping-cart order is charged its VAT as well.
    ''' </summary>
    <Fact>
    Public Sub LaterLineOfTheSameTaxCategoryIsChargedVatToo()
      Dim order As IOrderMaster = NewCartOrder()
      AddLine(order, Guide, 1)
      Assert.Equal({5D, 5D}, {order.Details(0).BaseVatTaxAmount, AddLine(order, Guide, 1).BaseVatTaxAmount})
    End Sub

    ''' <summary>
    ''' A taxable customer (TAXCUST001) orders the guide, shipped to her Boston address: the line's
    ''' exemption is looked up by its ship-to address, and it is charged its VAT of 5.00 and no sales tax.
    ''' </summary>
    <Fact>
    Public Sub TaxableCustomersLineIsTaxedByItsShipToAddress()
      Dim line As IOrderDetail = NewOrder(NewOrders(), Guide, 1, customerId:="TAXCUST001").Details(0)
      Assert.Equal({5D, 0D}, {line.BaseVatTaxAmount, line.BaseSalesTaxAmount})
    End Sub

    ''' <summary>A new order of the customer in a shopping cart that ships to 02110, USA.</summary>
    Private Shared Function NewCartOrder() As IOrderMaster
      Dim order As IOrderMaster = NewOrders().AddNew()
      order.OrderMethodCodeString = "MAIL"
      SetCustomer(order, Customer)
      order.SetShoppingCartShippingLocation("02110", "USA")
      Return order
    End Function

    ''' <summary>
    ''' A line whose coupon is cleared (an empty code applied) is still repriced by a new quantity.
    ''' </summary>
    <Fact>
    Public Sub ClearedCouponLeavesTheLineRepriced()
      Dim line As IOrderDetail = NewOrder(NewOrders(), Handbook, 1).Details(0)
      line.ApplyCouponAmount(String.Empty)
      line.OrderQuantity = 3
      Assert.Equal(75D, line.BaseTotalAmount)
    End Sub

    ''' <summary>
    ''' Deleting a line number the order does not hold deletes nothing and still succeeds.
    ''' </summary>
    <Fact>
    Public Sub DeletingALineTheOrderDoesNotHoldChangesNothing()
      Dim order As IOrderMaster = NewOrder(NewOrders(), Handbook, 1)
      Assert.True(order.Delete(9))
      Assert.Equal(1, Assert.Single(order.Details.Cast(Of IOrderDetail)()).OrderLineNumber)
    End Sub

    ''' <summary>
    ''' Saved order HOTEL1 read back: its conference line (a product with no account) is not taxable,
    ''' and recomputed for a dues schedule, as a basis change recomputes a renewed order, the recompute
    ''' fails and says the change is reset, instead of throwing from an undo with nothing preserved.
    ''' </summary>
    <Fact>
    Public Sub FailedRecomputeOfASavedOrderReportsItsError()
      Dim orders As IOrderMasters = NewOrders()
      orders.Fill("HOTEL1")
      Dim order As IOrderMaster = Assert.Single(orders.Cast(Of IOrderMaster)())
      Assert.False(order.Details(0).IsLineTaxable)
      Assert.False(order.RecomputeOrderLines("DuesSchedule", "", 1))
      Assert.Contains("your current change will be reset", AccountingTests.Issues(order))
    End Sub

    ''' <summary>
    ''' An order is refused for an inactive customer, and without any line.
    ''' </summary>
    <Fact>
    Public Sub OrderNeedsAnActiveCustomerAndALine()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = orders.AddNew()
      SetCustomer(order, "ORDERCUST002")
      Assert.Contains("Ivan Inactive", Assert.Single(order.ValidationIssues.Cast(Of IIssue)().OfType(Of API.Base.OrderInfo.CustomerNotActiveIssue)()).Message)

      SetCustomer(order, Customer)
      Assert.False(orders.Save())
      Assert.IsType(Of API.Base.OrderInfo.OrderLinesNotEnteredIssue)(Assert.Single(order.ValidationIssues.Cast(Of IIssue)()))
    End Sub

    ''' <summary>
    ''' A product is refused with its reason: on the web, where no rate of the handbook is
    ''' offered (the line is left dirty), and the workbook without the handbook it requires.
    ''' </summary>
    <Fact>
    Public Sub ProductIsRefusedWithItsReason()
      Dim web As IOrderMaster = NewOrder(NewOrders(), Handbook, 1, "WEB")
      Assert.True(web.Details(0).IsLineDirty)
      Assert.Contains("Default rate code not available", AccountingTests.Issues(web))

      Dim order As IOrderMaster = NewOrder(NewOrders(), Workbook, 1)
      order.Validate()
      Dim missing As IIssue = Assert.Single(order.ValidationIssues.Cast(Of IIssue)())
      Assert.IsType(Of API.Base.OrderInfo.UnfulfilledPreRequisiteIssue)(missing)
      Assert.EndsWith("BOOK-Handbook", missing.Message)
      AddLine(order, Handbook, 1)
      order.Validate()
      Assert.True(order.ValidationIssues.Count = 0, AccountingTests.Issues(order))
    End Sub

    ''' <summary>
    ''' A yearly schedule of one period with a down payment of 10 on the handbook's 25: the down
    ''' payment is due first and the other 15 a year on.
    ''' </summary>
    <Fact>
    Public Sub YearlyScheduleWithADownPaymentDuesTheRestAYearOn()
      Dim line As IOrderDetail = NewOrder(NewOrders(), Handbook, 1).Details(0)
      line.CreatePaymentSchedule("YEARLY", Date.Today, 1, 10D)
      Dim dues As IOrderPaymentSchedule() = line.PaymentSchedules.Cast(Of IOrderPaymentSchedule)().ToArray()
      Assert.Equal({10D, 15D}, dues.Select(Function(d) d.ActualDueAmount))
      Assert.Equal(dues(0).DueDate.AddYears(1), dues(1).DueDate)
    End Sub

    ''' <summary>
    ''' A line without a product is refused when the order is saved; without it the order saves.
    ''' </summary>
    <Fact>
    Public Sub OrderLineWithoutAProductIsRefused()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, Handbook, 1)
      Dim blank As IOrderDetail = order.Details.AddNew()
      blank.PreventRecursion = True
      blank.OrderQuantity = 4
      blank.PreventRecursion = False
      Assert.False(orders.Save())
      blank.Validate()
      Assert.Contains("The Order Detail requires a value for Product Code.", blank.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message))
      order.Details.Remove(blank)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
    End Sub

    ''' <summary>
    ''' An order whose only line has no product counts as an order without lines: it is refused
    ''' with OrderLinesNotEnteredIssue and nothing is written.
    ''' </summary>
    <Fact>
    Public Sub OrderWhoseOnlyLineHasNoProductIsRefused()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, 0, 4)
      Assert.False(orders.Save())
      Assert.IsType(Of API.Base.OrderInfo.OrderLinesNotEnteredIssue)(Assert.Single(order.ValidationIssues.Cast(Of IIssue)()))
      Dim found As IOrderMasters = NewOrders()
      found.Fill(order.OrderNumber)
      Assert.Empty(found)
    End Sub

    ''' <summary>
    ''' The hotel bridge: the registrant of order HOTEL1's conference line is sent to the
    ''' hotel reservation system at PASSKEY's test host, and the bridge id it answers is kept on
    ''' the line with a link to the booking page; a line once bridged is not bridged again. (A
    ''' bridge of an earlier run goes first.)
    ''' </summary>
    <Fact>
    Public Sub HotelReservationBridgeRegistersTheShipCustomer()
      RemoveHotelBridges()
      Dim host As New Uri([Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_HOST_URL"))
      Using system As New HotelReservationStandIn(host.Port)
        system.Start()
        Dim bridge As New BridgeCreation()
        Assert.True(bridge.CreateBridge("CALNENIX", "CALNENIX", "HOTEL1", 1))
        Assert.True(bridge.CreateBridge("CALNENIX", "CALNENIX", "HOTEL1", 1))
        Dim lines As IOrderDetails = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
        lines.Filter.Add("OrderNumber", "HOTEL1")
        lines.Fill()
        Dim hotel As IOrderDetailHotel = Assert.Single(lines(0).OrderDetailHotels.Cast(Of IOrderDetailHotel)())
        Assert.Equal({"EVT1-1", "Orders", "Boston"}, {hotel.HotelReservationBridgeId, hotel.LastName, hotel.City})
        Using client As New Net.WebClient()
          Assert.Contains("Event EVT1: Olive Orders, order HOTEL1/1", client.DownloadString(hotel.HotelReservationURL))
        End Using
      End Using
    End Sub

    ''' <summary>
    ''' Two registrants of one order line bridged with their registrant types: each row keeps its
    ''' type, and each registrant's booking link answers, though both share the line's bridge id.
    ''' </summary>
    <Fact>
    Public Sub HotelReservationBridgeKeepsEachRegistrantAndType()
      RemoveHotelBridges()
      Using system As New HotelReservationStandIn(New Uri([Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_HOST_URL")).Port)
        system.Start()
        For Each registrant As String() In {({"Sam", "Speaker", "SPEAKER"}), ({"Ann", "Attendee", "ATTENDEE"})}
          Assert.True(New BridgeCreation().CreateBridge(New RegistrantDetails With {.OrgID = "CALNENIX", .OrgUnitID = "CALNENIX", .MeetingEventID = "EVT1",
            .FirstName = registrant(0), .LastName = registrant(1), .RegistrantTypeCode = registrant(2), .OrderNumber = "HOTEL1", .OrderLineNumber = 1}))
        Next
        Dim hotels As IOrderDetailHotels = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderDetailHotels"), IOrderDetailHotels)
        hotels.Filter.Add("OrderNumber", "HOTEL1")
        hotels.Fill()
        Dim rows As IOrderDetailHotel() = hotels.Cast(Of IOrderDetailHotel)().OrderBy(Function(h) h.LastName).ToArray()
        Assert.Equal({"Attendee:ATTENDEE", "Speaker:SPEAKER"}, rows.Select(Function(h) h.LastName & ":" & h.RegistrantTypeCode))
        Using client As New Net.WebClient()
          Assert.Contains("Ann Attendee", client.DownloadString(rows(0).HotelReservationURL))
          Assert.Contains("Sam Speaker", client.DownloadString(rows(1).HotelReservationURL))
        End Using
      End Using
    End Sub

    ''' <summary>Removes the hotel bridges of order HOTEL1 that an earlier run left.</summary>
    Private Shared Sub RemoveHotelBridges()
      Dim earlier As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderDetailHotels")
      earlier.Filter.Add("OrderNumber", "HOTEL1")
      earlier.Fill()
      While earlier.Count > 0
        earlier.Remove(earlier(0))
      End While
      Assert.True(earlier.Save())
    End Sub

    ''' <summary>
    ''' An order's invoice is printed: the details the invoice reads hold each of its two lines
    ''' with its invoice, nothing paid before (the line's receipts, transfers and refunds), no
    ''' write-off and no scheduled payment to come.
    ''' </summary>
    <Fact>
    Public Sub InvoiceIsPrintedWithEachLineAndItsPayments()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, Handbook, 1)
      AddLine(order, Workbook, 1)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Dim printing As CALNENIX.API.Base.OrderInfo.OrderMasters = CType(orders, CALNENIX.API.Base.OrderInfo.OrderMasters)
      printing.PrintACKorINV("INVOICE", "INV", "", order.OrderNumber)

      Dim details As DataTable = [Global].GetDataSet(printing.GetOrderDetails("INV", "CALNENIX", "CALNENIX", order.OrderNumber, "", "")).Tables(0)
      Assert.Equal({"1 25 0 0 0", "2 10 0 0 0"}, details.Rows.Cast(Of DataRow)().Select(Function(row) String.Format("{0} {1:0.##} {2:0.##} {3:0.##} {4:0.##}", row("Order_Line_No"), row("Base_Total_Amount"), row("Prepayment"), row("Base_WriteOff_Amount"), row("Future_Payment"))).ToArray())
      Assert.All(details.Rows.Cast(Of DataRow)(), Sub(row) Assert.Equal(order.Details(0).InvoiceNumber, CStr(row("Invoice_No"))))
    End Sub

    ''' <summary>
    ''' A workbook added as a component under the handbook line comes back with the order's lines,
    ''' the workbook among them one level below its parent.
    ''' </summary>
    <Fact>
    Public Sub AddedComponentComesBackWithTheOrderLines()
      Dim order As IOrderMaster = NewOrder(NewOrders(), Handbook, 1)
      Dim lines As IOrderDetails = order.AddComponent(Workbook, 1)
      Assert.NotNull(lines)
      Assert.Equal(2, Assert.Single(lines.Cast(Of IOrderDetail)(), Function(d) d.ProductId = Workbook).LineLevel)
    End Sub

    ''' <summary>
    ''' Order XFER1's first line, paid 25.00 (15.00 of it by receipt 990101), has its payment moved
    ''' on save to lines 2 and 3: together they get the 25.00 once, not the receipt again each.
    ''' </summary>
    <Fact>
    Public Sub PaymentMovedToSeveralLinesIsMovedOnce()
      Dim orders As IOrderMasters = NewOrders()
      orders.Fill("XFER1")
      Dim order As IOrderMaster = Assert.Single(orders.Cast(Of IOrderMaster)())
      order.AutoTransferRecieptInfo = "1|2,3"
      order.Comments = "Lines 2 and 3 replace line 1"
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Dim moved As IBusinessObjectCollection = AccountingTests.Collection("ARTransactions")
      moved.Filter.Add("ReceiptNumber", "990101")
      moved.Fill()
      Assert.Equal({"2 -15", "3 -10"}, moved.Cast(Of IARTransaction)().Where(Function(t) t.OrderLineNumber > 1).GroupBy(Function(t) t.OrderLineNumber).OrderBy(Function(g) g.Key).Select(Function(g) g.Key & " " & g.Sum(Function(t) t.ActualAmount).ToString("0.##", Globalization.CultureInfo.InvariantCulture)))
    End Sub

    ''' <summary>
    ''' A membership line whose associate members were added or deleted skips the associates'
    ''' recalculation check: its associates validate.
    ''' </summary>
    <Fact>
    Public Sub EditedAssociateMembersStillValidate()
      Dim line As IOrderDetail = NewOrder(NewOrders(), 90010, 1).Details(0)
      line.IsAssociateMembersEdited = True
      Assert.True(line.MembershipAssociates.Validate(), AccountingTests.Issues(line))
    End Sub

    ''' <summary>
    ''' Deleting the member-benefit journal of order MBRSUB1's membership line asks first: the
    ''' journal stays while the question is open, and goes once the user answers Yes.
    ''' </summary>
    <Fact>
    Public Sub MemberBenefitSubscriptionIsDeletedOnceTheUserAgrees()
      Dim subscriptions As IOrderMembershipSubscriptions = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderMembershipSubscriptions"), IOrderMembershipSubscriptions)
      subscriptions.Filter.Add("OrderNumber", "MBRSUB1")
      subscriptions.Fill()
      Dim journal As IOrderMembershipSubscription = subscriptions(0)
      subscriptions.Remove(journal)
      Assert.Single(subscriptions)
      Dim question As IIssue = Assert.Single(journal.ValidationIssues.Cast(Of IIssue)().OfType(Of API.Base.OrderInfo.SubscriptionBenfitRemovalInformation)())
      question.Responses.SelectedResponse = question.Responses(StandardResponseEnum.Yes)
      subscriptions.Remove(journal)
      Assert.Empty(subscriptions)
    End Sub

    ''' <summary>
    ''' A free-shipping text whose display range holds another text's whole range overlaps it and
    ''' is refused.
    ''' </summary>
    <Fact>
    Public Sub FreeShippingTextAroundAnotherIsRefused()
      Dim texts As IOrderFreeShippingTextList = CType(ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderFreeShippingTextList"), IOrderFreeShippingTextList)
      Dim inner As IOrderFreeShippingText = texts.AddNew()
      inner.WebLine1Text = "Free shipping in the second decade"
      inner.WebDisplayBeginDate = New Date(2030, 1, 10)
      inner.WebDisplayEndDate = New Date(2030, 1, 20)
      Dim outer As IOrderFreeShippingText = texts.AddNew()
      outer.WebLine1Text = "Free shipping all month"
      outer.WebDisplayBeginDate = New Date(2030, 1, 1)
      outer.WebDisplayEndDate = New Date(2030, 1, 31)
      outer.Validate()
      Assert.Contains("InvalidDateSetupIssue", AccountingTests.IssueKinds(outer))
    End Sub

    ''' <summary>
    ''' A shipping rate whose only period ends before it begins is refused with its date issue.
    ''' </summary>
    <Fact>
    Public Sub ShippingRateEndingBeforeItBeginsIsRefused()
      Dim rates As IOrderShippingSimpleDetails = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderShippingSimpleDetails"), IOrderShippingSimpleDetails)
      Dim rate As IOrderShippingSimpleDetail = rates.AddNew()
      rate.EffectiveBeginDate = New Date(2026, 3, 1)
      rate.EffectiveEndDate = New Date(2026, 2, 1)
      Assert.False(rates.Validate())
      Assert.Single(rate.ValidationIssues.Cast(Of IIssue)().OfType(Of API.Base.OrderInfo.InvalidEndDateSetupIssue)())
    End Sub

    ''' <summary>
    ''' A donation taken in for later processing, of two lines, the second for the conference
    ''' (90003, which has no default rate): processed, the order fails and is not saved, and neither
    ''' line is left as created with an order number.
    ''' </summary>
    <Fact>
    Public Sub AsyncRecordWhoseLaterLineFailsLeavesNoLineCreated()
      Dim lines As IOrderDetailAsync() = ProcessAsyncRecord("0", Handbook, 90003L)
      Assert.Equal({"FAILED", "FAILED"}, lines.Select(Function(d) d.ProcessingStatusCodeString))
      Assert.DoesNotContain(lines, Function(d) d.ProcessedToProductionFlag OrElse d.OrderNumber.Length > 0)
    End Sub

    ''' <summary>
    ''' A donation paid by a card answer that was never approved (no such answer): its line is
    ''' kept FAILED with the reason.
    ''' </summary>
    <Fact>
    Public Sub AsyncRecordWithoutACardAuthorizationKeepsItsFailure()
      Dim line As IOrderDetailAsync = Assert.Single(ProcessAsyncRecord("987654", Handbook))
      Assert.Equal("FAILED", line.ProcessingStatusCodeString)
      Assert.StartsWith("Either no valid credit card authorization", line.OrderFailedReason)
    End Sub

    ''' <summary>A pending donation of 25 a product, processed; its lines as read back.</summary>
    Private Shared Function ProcessAsyncRecord(cardAnswer As String, ParamArray products As Long()) As IOrderDetailAsync()
      Dim asyncs As IOrderMasterAsyncs = CType(ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs)
      Dim record As IOrderMasterAsync = asyncs.AddNew()
      record.OrderDate = Date.Today
      record.ShipMasterCustomerId = Customer
      record.BillMasterCustomerId = Customer
      record.PayorMasterCustomerId = Customer
      record.CCTransactionId = cardAnswer
      record.ReceiptTypeCode.ValidateCode = False
      record.ReceiptTypeCode.Code = "CASH"
      record.ProcessingStatusCode.Code = "PENDING"
      For Each product As Long In products
        Dim detail As IOrderDetailAsync = record.Details.AddNew()
        detail.OnsiteOrderLineNumber = record.Details.Count
        detail.ProductId = product
        detail.Amount = 25
        detail.ProcessingStatusCode.Code = "PENDING"
      Next
      CustomerTests.AssertSaved(CType(asyncs, IBusinessObjectCollection))
      Assert.True(CType(ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs).ProcessToProduction(record.OrderMasterAsyncId, 0))

      Dim found As IOrderMasterAsyncs = CType(ProgramTests.Area(NamespaceEnum.OrderInfo, "OrderMasterAsyncs"), IOrderMasterAsyncs)
      found.Filter.Add("OrderMasterAsyncId", record.OrderMasterAsyncId.ToString())
      found.Fill()
      Return CType(Assert.Single(found), IOrderMasterAsync).Details.Cast(Of IOrderDetailAsync)().OrderBy(Function(d) d.OnsiteOrderLineNumber).ToArray()
    End Function

    ''' <summary>
    ''' A handbook line transferred while an adjustment batch is open: the transfer's new line is
    ''' put in that batch.
    ''' </summary>
    <Fact>
    Public Sub TransferInAnOpenAdjustmentBatchPutsTheNewLineInIt()
      Dim orders As IOrderMasters = NewOrders()
      Dim order As IOrderMaster = NewOrder(orders, Handbook, 1)
      Assert.True(orders.Save(), AccountingTests.Issues(order))
      Dim batches As IARBatches = CType(AccountingTests.Collection("ARBatches"), IARBatches)
      Dim batch As IARBatch = batches.AddNew()
      batch.BatchTypeCode = batch.BatchTypeCode.List("ADJUSTMENT").ToCodeObject()
      Assert.True(CType(batches, IBusinessObjectCollection).Save(), AccountingTests.Issues(batch))
      Assert.True(batch.OpenBatchForEdit(), AccountingTests.Issues(batch))
      Try
        Dim transfer As IOrderTransfer = order.OrderTransfer(1)(0)
        Assert.Equal(batch.Batch, CType(transfer.NewOrderLineInExistingOrder, IOrderDetail).Batch)
      Finally
        Assert.True(batch.CloseBatchForEdit(), AccountingTests.Issues(batch))
      End Try
    End Sub
  End Class
End Namespace

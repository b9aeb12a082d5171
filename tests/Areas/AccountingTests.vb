Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Accounting as the back office does it, through Global and 006's rules: an AR batch opened for
  ''' editing and a customer's receipt entered in it (db/seed.sql: the GL close date, the batch and
  ''' receipt codes, a cash receipt type and its GL cash account, the paying customer).
  ''' </summary>
  <Collection("AR batches")>
  Public Class AccountingTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    Friend Shared Function Collection(name As String) As IBusinessObjectCollection
      Return [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.AccountingInfo, name)
    End Function

    ''' <summary>The issues of a business object, one line each, for an assertion's message.</summary>
    Friend Shared Function Issues(bo As IBusinessObject) As String
      Return String.Join(Environment.NewLine, bo.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.GetType().Name & ": " & i.Message & " " & i.AdditionalKey))
    End Function

    ''' <summary>The kinds of issue a business object holds, by class name.</summary>
    Friend Shared Function IssueKinds(bo As IBusinessObject) As String()
      Return bo.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.GetType().Name).ToArray()
    End Function

    Private Shared Function NewBatch() As IARBatch
      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      Dim batch As IARBatch = batches.AddNew()
      batch.Validate()
      Assert.True(batch.ValidationIssues.Count = 0, Issues(batch))
      Assert.True(CType(batches, IBusinessObjectCollection).Save(), Issues(batch))
      Return batch
    End Function

    ''' <summary>
    ''' A new batch is numbered from today's date and listed with the default receipt type; opened
    ''' for editing, it takes a customer's overpayment as an unapplied receipt (UAR) once the user
    ''' agrees, and the receipt reads back with its transaction.
    ''' </summary>
    <Fact>
    Public Sub ReceiptIsEnteredInAnOpenBatch()
      Dim batch As IARBatch = NewBatch()
      Assert.StartsWith(Today.ToString("yyMMdd"), batch.Batch)
      Assert.Equal("CASH", Assert.Single(batch.Details.Cast(Of IARBatchDetail)()).ReceiptTypeCodeString)
      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      batches.Fill("CALNENIX", "CALNENIX", batch.Batch)
      Dim found As IARBatch = Assert.Single(batches.Cast(Of IARBatch)())
      Assert.Equal(Enumerations.AccountingInfo.BatchStatus.Available, found.BatchStatus)
      Assert.Equal("10100000", Assert.Single(found.Details.Cast(Of IARBatchDetail)()).DebitAccount)

      Assert.True(found.OpenBatchForEdit(), Issues(found))
      Try
        Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
        Dim receipt As IARReceipt = receipts.AddNew()
        Assert.Equal(batch.Batch, receipt.Batch)
        Assert.Equal("CASH", receipt.ReceiptTypeCodeString)
        receipt.MasterCustomerId = "AR0000000001"
        receipt.BillMasterCustomerId = "AR0000000001"
        receipt.ActualAmount = 100D
        receipt.Validate()
        Dim overpaid As IIssue = Assert.IsType(Of CreateUnappliedReceiptTransactionIssue)(Assert.Single(receipt.ValidationIssues))
        overpaid.Responses.SelectedResponse = overpaid.Responses(StandardResponseEnum.Yes)
        Assert.True(CType(receipts, IBusinessObjectCollection).Save(), Issues(receipt))

        Dim saved As IBusinessObjectCollection = Collection("ARReceipts")
        saved.Filter.Add("ReceiptNumber", receipt.ReceiptNumber.ToString())
        saved.Fill()
        Dim read As IARReceipt = CType(Assert.Single(saved), IARReceipt)
        Assert.Equal(batch.Batch, read.Batch)
        Assert.Equal(100D, read.ActualAmount)
        Dim unapplied As IARTransaction = Assert.Single(read.Transactions.Cast(Of IARTransaction)())
        Assert.Equal("UAR", unapplied.Subsystem)
        Assert.Equal(-100D, unapplied.ActualAmount)
      Finally
        Assert.True(found.CloseBatchForEdit(), Issues(found))
      End Try
    End Sub

    ''' <summary>
    ''' Batches of one day are numbered in turn, and none may be dated on or before the GL close
    ''' date; receipts go only into an open batch, their amounts rounded to the currency's cents.
    ''' </summary>
    <Fact>
    Public Sub BatchesAreNumberedDatedAndOpenedForReceipts()
      Dim first As IARBatch = NewBatch()
      Assert.Equal(CLng(first.Batch) + 1, CLng(NewBatch().Batch))
      Dim late As IARBatch = CType(Collection("ARBatches"), IARBatches).AddNew()
      late.BatchDate = #12/31/2000#
      late.Validate()
      Assert.IsType(Of BatchDateShouldBeAfterGLCloseDateIssue)(Assert.Single(late.ValidationIssues))

      Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
      receipts.AddNew()
      Assert.Empty(receipts)
      Assert.IsType(Of BatchHasToBeOpenForReceiptEntry)(Assert.Single(CType(receipts, IBusinessObjectCollection).ValidationIssues))

      Assert.True(first.OpenBatchForEdit(), Issues(first))
      Try
        Dim receipt As IARReceipt = CType(Collection("ARReceipts"), IARReceipts).AddNew()
        receipt.ActualAmount = 100.005D
        Assert.Equal({100.01D, 100.01D}, {receipt.BaseAmount, receipt.UnappliedAmount})
      Finally
        Assert.True(first.CloseBatchForEdit(), Issues(first))
      End Try
    End Sub

    ''' <summary>Posting a batch still open for editing is refused, and its editor stays.</summary>
    <Fact>
    Public Sub RefusedPostKeepsTheBatchEditor()
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Try
        batch.BatchStatusCode = batch.BatchStatusCode.List("POSTED").ToCodeObject()
        Assert.Equal(Enumerations.AccountingInfo.BatchStatus.Editing, batch.BatchStatus)
        Assert.Equal([Global].App.Context.UserId, batch.CurrentEditingOperatorString)
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try
    End Sub

    ''' <summary>
    ''' A receipt raised, then lowered, after its overpayment became an unapplied line: the line
    ''' follows the receipt's excess however often the receipt is validated.
    ''' </summary>
    <Fact>
    Public Sub UnappliedLineFollowsTheReceiptAmount()
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Try
        Dim receipt As IARReceipt = CType(Collection("ARReceipts"), IARReceipts).AddNew()
        receipt.MasterCustomerId = "AR0000000001"
        receipt.BillMasterCustomerId = "AR0000000001"
        receipt.ActualAmount = 100D
        receipt.Validate()
        Dim overpaid As IIssue = Assert.Single(receipt.ValidationIssues)
        overpaid.Responses.SelectedResponse = overpaid.Responses(StandardResponseEnum.Yes)
        receipt.Validate()
        Dim unapplied As IARTransaction = Assert.Single(receipt.Transactions.Cast(Of IARTransaction)())
        For Each amount As Decimal In {150D, 120D}
          receipt.ActualAmount = amount
          receipt.Validate()
          receipt.Validate()
          Assert.Equal({-amount, -amount}, {unapplied.ActualAmount, unapplied.PaymentAmount})
        Next
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try
    End Sub

    ''' <summary>A saved (and so invoiced) order of the order customer, a line of one of each product given.</summary>
    Private Shared Function InvoicedOrder(ParamArray products As Long()) As IOrderMaster
      Dim orders As IOrderMasters = OrderTests.NewOrders()
      Dim order As IOrderMaster = OrderTests.NewOrder(orders, products(0), 1)
      For Each product As Long In products.Skip(1)
        OrderTests.AddLine(order, product, 1)
      Next
      Assert.True(orders.Save(), Issues(order))
      Return order
    End Function

    ''' <summary>
    ''' Each invoiced line of an order (handbook 25.00, workbook 10.00, handbook) is posted as its
    ''' own sales transaction (type 4), numbered apart, for the line's total.
    ''' </summary>
    <Fact>
    Public Sub EachInvoicedLineHasItsOwnSalesTransaction()
      Dim order As IOrderMaster = InvoicedOrder(90001, 90002, 90001)
      Dim found As IOrderMasters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
      found.Fill(order.OrderNumber)
      Dim sales As IARTransaction() = Assert.Single(found.Cast(Of IOrderMaster)()).Transactions.Cast(Of IARTransaction)().OrderBy(Function(t) t.OrderLineNumber).ToArray()
      Assert.Equal({1, 2, 3}, sales.Select(Function(t) t.OrderLineNumber))
      Assert.Equal({25D, 10D, 25D}, sales.Select(Function(t) t.ActualAmount))
      Assert.All(sales, Sub(t) Assert.Equal("4", t.TransactionTypeCodeString))
      Assert.Equal(3, sales.Select(Function(t) t.ARTransactionNumber).Distinct().Count())
    End Sub

    ''' <summary>
    ''' An invoiced line shows its open balance in the order balance view until a receipt applied
    ''' to its invoice pays it.
    ''' </summary>
    <Fact>
    Public Sub OpenBalanceDropsWhenAReceiptIsAppliedToTheInvoice()
      Dim order As IOrderMaster = InvoicedOrder(90001, 90002)
      Assert.Equal({25D, 10D}, OpenBalances(order.OrderNumber))
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Try
        Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
        Dim receipt As IARReceipt = receipts.AddNew()
        receipt.MasterCustomerId = "ORDERCUST001"
        receipt.BillMasterCustomerId = "ORDERCUST001"
        Assert.True(receipt.ShowOpenOrderByInvoice(order.Details(0).InvoiceNumber))
        Assert.Equal(35D, receipt.ActualAmount)
        receipt.ApplyCash(35D)
        Assert.True(CType(receipts, IBusinessObjectCollection).Save(), Issues(receipt))
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try
      Assert.Equal({0D, 0D}, OpenBalances(order.OrderNumber))
    End Sub

    ''' <summary>The open balances of an order's lines in the order balance view, by line.</summary>
    Private Shared Function OpenBalances(orderNumber As String) As Decimal()
      Dim view As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderBalanceViewList")
      view.Filter.Add("OrderNumber", orderNumber)
      view.Fill()
      Return view.Cast(Of IOrderBalanceView)().OrderBy(Function(l) l.OrderLineNumber).Select(Function(l) l.ActualBalanceAmount).ToArray()
    End Function

    ''' <summary>
    ''' A batch line counts the receipts entered in it; once its control totals agree, the batch
    ''' is posted with its receipts, and it can't be opened for receipts nor its totals changed.
    ''' </summary>
    <Fact>
    Public Sub BatchIsPostedWithItsReceipts()
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Dim receipt As IARReceipt
      Try
        Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
        receipt = receipts.AddNew()
        receipt.MasterCustomerId = "AR0000000001"
        receipt.BillMasterCustomerId = "AR0000000001"
        receipt.ActualAmount = 40D
        receipt.Validate()
        Dim overpaid As IIssue = Assert.IsType(Of CreateUnappliedReceiptTransactionIssue)(Assert.Single(receipt.ValidationIssues))
        overpaid.Responses.SelectedResponse = overpaid.Responses(StandardResponseEnum.Yes)
        Assert.True(CType(receipts, IBusinessObjectCollection).Save(), Issues(receipt))
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try

      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      batches.Fill("CALNENIX", "CALNENIX", batch.Batch)
      Dim line As IARBatchDetail = Assert.Single(Assert.Single(batches.Cast(Of IARBatch)()).Details.Cast(Of IARBatchDetail)())
      Assert.Equal({1D, 40D}, {CDec(line.CalculatedCount), line.ActualCalculatedAmount})
      Dim found As IARBatch = PostedBatch(batch, 40D)

      Dim posted As IARBatches = CType(Collection("ARBatches"), IARBatches)
      posted.Fill("CALNENIX", "CALNENIX", batch.Batch)
      Assert.Equal(Enumerations.AccountingInfo.BatchStatus.Posted, Assert.Single(posted.Cast(Of IARBatch)()).BatchStatus)
      Dim saved As IBusinessObjectCollection = Collection("ARReceipts")
      saved.Filter.Add("ReceiptNumber", receipt.ReceiptNumber.ToString())
      saved.Fill()
      Assert.True(CType(Assert.Single(saved), IARReceipt).PostedFlag)

      Assert.False(found.OpenBatchForEdit())
      Assert.Single(found.ValidationIssues.OfType(Of BatchCanBeEditedOnlyIfAvailableIssue)())
      Dim postedLine As IARBatchDetail = found.Details(0)
      postedLine.ActualControlAmount = 50D
      Assert.Equal(40D, postedLine.ActualControlAmount)
      Assert.Single(postedLine.ValidationIssues.OfType(Of CannotChangeActualControlAmount)())
    End Sub

    ''' <summary>
    ''' A direct posting batch needs no control totals: its saved line's are kept at zero, a count
    ''' entered is refused.
    ''' </summary>
    <Fact>
    Public Sub DirectBatchRefusesControlTotals()
      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      Dim batch As IARBatch = batches.AddNew()
      batch.BatchTypeCode = batch.BatchTypeCode.List("DIRECT_POSTING").ToCodeObject()
      Assert.True(CType(batches, IBusinessObjectCollection).Save(), Issues(batch))
      Dim line As IARBatchDetail = Assert.Single(batch.Details.Cast(Of IARBatchDetail)())
      line.ControlCount = 1
      Assert.Equal(0L, line.ControlCount)
      Assert.Single(line.ValidationIssues.OfType(Of CannotChangeControlCount)())
    End Sub

    ''' <summary>
    ''' A posted batch without receipts keeps its line, so deleting the batch is refused at once
    ''' and the batch stays.
    ''' </summary>
    <Fact>
    Public Sub PostedBatchWithoutReceiptsIsKept()
      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      batches.Fill("CALNENIX", "CALNENIX", NewBatch().Batch)
      Dim posted As IARBatch = Assert.Single(batches.Cast(Of IARBatch)())
      Assert.True(posted.PostBatch(), Issues(posted))
      Assert.True(Task.Run(Sub() batches.Remove(posted)).Wait(10000))
      Assert.Same(posted, Assert.Single(batches.Cast(Of IARBatch)()))
    End Sub

    ''' <summary>An order's receipt applied to the invoice of its first line, in a batch then posted.</summary>
    Private Shared Function PostedReceipt(order As IOrderMaster, amount As Decimal) As IARReceipt
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
      Dim receipt As IARReceipt = receipts.AddNew()
      Try
        receipt.MasterCustomerId = "ORDERCUST001"
        receipt.BillMasterCustomerId = "ORDERCUST001"
        Assert.True(receipt.ShowOpenOrderByInvoice(order.Details(0).InvoiceNumber))
        receipt.ApplyCash(amount)
        Assert.True(CType(receipts, IBusinessObjectCollection).Save(), Issues(receipt))
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try
      PostedBatch(batch, amount)
      Return receipt
    End Function

    ''' <summary>The batch, its one line's control totals entered, posted; as filled again.</summary>
    Private Shared Function PostedBatch(batch As IARBatch, amount As Decimal) As IARBatch
      Dim batches As IARBatches = CType(Collection("ARBatches"), IARBatches)
      batches.Fill("CALNENIX", "CALNENIX", batch.Batch)
      Dim found As IARBatch = Assert.Single(batches.Cast(Of IARBatch)())
      Dim line As IARBatchDetail = Assert.Single(found.Details.Cast(Of IARBatchDetail)())
      line.ControlCount = 1
      line.ActualControlAmount = amount
      Assert.True(found.PostBatch(), Issues(found))
      Return found
    End Function

    ''' <summary>
    ''' A refund voucher of part of a posted receipt's payment on one order line is saved with its
    ''' transaction distributed to GL: out of the receipt type's cash account, back on the line's AR.
    ''' </summary>
    <Fact>
    Public Sub RefundVoucherIsDistributedToCashAndAR()
      Dim order As IOrderMaster = InvoicedOrder(90001, 90002)
      Dim receipt As IARReceipt = PostedReceipt(order, 35D)
      Dim vouchers As IARVouchers = CType(Collection("ARVouchers"), IARVouchers).CreateRefundForSingleReceiptAndOrderLine(CInt(receipt.ReceiptNumber), order.OrderNumber, 1, 20D)
      Dim voucher As IARVoucher = Assert.Single(vouchers.Cast(Of IARVoucher)())
      Assert.True(CType(vouchers, IBusinessObjectCollection).Save(), Issues(voucher))

      Dim details As IBusinessObjectCollection = Collection("ARTransactionDetails")
      details.Filter.Add("ARTransactionNumber", Assert.Single(voucher.Transactions.Cast(Of IARTransaction)()).ARTransactionNumber.ToString())
      details.Fill()
      Assert.Equal({"AR 20.0000", "CASH -20.0000"}, details.Cast(Of IARTransactionDetail)().Select(Function(d) d.TransactionFunctionCode & " " & d.BaseAmount.ToString("0.0000", Globalization.CultureInfo.InvariantCulture)).OrderBy(Function(s) s))
      Dim saved As IARVouchers = CType(Collection("ARVouchers"), IARVouchers)
      saved.Fill(voucher.VoucherNumber)
      Assert.Equal("2", Assert.Single(Assert.Single(saved.Cast(Of IARVoucher)()).Transactions.Cast(Of IARTransaction)()).TransactionTypeCodeString)
    End Sub

    ''' <summary>
    ''' A receipt paying two lines (25.00, 10.00) is refunded whole, by its order or by the receipt,
    ''' one refund line a paid line for its own payment; lines refunded together are each checked
    ''' against their own payment, so 20.00 back on the 10.00 line is refused.
    ''' </summary>
    <Fact>
    Public Sub RefundsOfSeveralLinesTakeEachLinesOwnPayment()
      Dim order As IOrderMaster = InvoicedOrder(90001, 90002)
      Dim receipt As IARReceipt = PostedReceipt(order, 35D)
      Dim vouchers As IARVouchers = CType(Collection("ARVouchers"), IARVouchers)
      For Each whole As IARVouchers In {vouchers.CreateRefundForEntireOrder(order.OrderNumber), vouchers.CreateRefundForEntireReceipt(CInt(receipt.ReceiptNumber))}
        Dim voucher As IARVoucher = Assert.Single(whole.Cast(Of IARVoucher)())
        Assert.Equal(35D, voucher.ActualRefundAmount)
        Assert.Equal({10D, 25D}, voucher.Transactions.Cast(Of IARTransaction)().Select(Function(t) t.ActualAmount).OrderBy(Function(a) a))
      Next
      Dim lines As IARVouchers = vouchers.CreateRefundForSingleReceiptAndMultipleOrderLines(CInt(receipt.ReceiptNumber), order.OrderNumber, {1, 2}, {5D, 20D}, True, False, Nothing, 25D, {25D, 10D})
      Assert.Empty(lines)
      Assert.Single(lines.ValidationIssues.OfType(Of AmountToBeRefundedIsNotAvailableForOrderLineIssue)())
    End Sub

    ''' <summary>A posted receipt may be reversed at any time of today.</summary>
    <Fact>
    Public Sub ReceiptMayBeReversedNow()
      Dim receipt As IARReceipt = PostedReceipt(InvoicedOrder(90001), 25D)
      Assert.True(receipt.IsReversalDateValid(Now), Issues(receipt))
    End Sub

    ''' <summary>
    ''' An invoiced line's open balance written off (to the bad-debt account) is a write-off
    ''' transaction (type 5) that the order balance view counts; a write-off beyond the line's
    ''' total is refused.
    ''' </summary>
    <Fact>
    Public Sub OpenBalanceIsWrittenOff()
      Dim order As IOrderMaster = InvoicedOrder(90001, 90002)
      Dim writeOff As New OrderBalanceWriteoff("CALNENIX", "CALNENIX", order.OrderNumber, 1)
      Assert.Equal(25D, writeOff.ActualBalanceAmount)
      writeOff.ActualWriteoffAmount = -25D
      writeOff.Account = "6100"
      Assert.True(writeOff.Process(), String.Join(" ", writeOff.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message)))
      Assert.Equal({0D, 10D}, OpenBalances(order.OrderNumber))
      Dim written As IBusinessObjectCollection = Collection("ARTransactions")
      written.Filter.Add("OrderNumber", order.OrderNumber)
      written.Filter.Add("TransactionTypeCode", "5")
      written.Fill()
      Assert.Equal(-25D, CType(Assert.Single(written), IARTransaction).ActualAmount)

      Dim beyond As New OrderBalanceWriteoff("CALNENIX", "CALNENIX", order.OrderNumber, 2)
      beyond.ActualWriteoffAmount = -11D
      beyond.Account = "6100"
      Assert.False(beyond.Process())
      Assert.Equal({0D, 10D}, OpenBalances(order.OrderNumber))
    End Sub

    ''' <summary>
    ''' A paid line of two handbooks with a scheduled payment, split into two lines of one: the new
    ''' line takes the half of the payment the first no longer needs, and each line's schedule is
    ''' rebuilt for its own total.
    ''' </summary>
    <Fact>
    Public Sub SplitLineTakesItsShareOfThePaymentAndSchedule()
      Dim orders As IOrderMasters = OrderTests.NewOrders()
      Dim order As IOrderMaster = OrderTests.NewOrder(orders, 90001, 2)
      Assert.True(orders.Save(), Issues(order))
      ' A line paid by hand-set schedules is a MANUAL line; its schedules are numbered on save.
      order.Details(0).PayFrequencyCode.Code = "MANUAL"
      Dim schedule As IOrderPaymentSchedule = order.Details(0).PaymentSchedules.AddNew()
      schedule.OrderPaymentScheduleNumber = [Global].App.NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
      schedule.OrderNumber = order.OrderNumber
      schedule.OrderLineNumber = 1
      schedule.DueDate = Today.AddDays(60)
      schedule.PercentageDue = 100
      schedule.PaymentStatusCode.Code = "PENDING"
      Assert.True(orders.Save(), Issues(order))
      PostedReceipt(order, 50D)

      orders = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
      orders.Fill(order.OrderNumber)
      order = Assert.Single(orders.Cast(Of IOrderMaster)())
      Assert.Equal(1, order.Details(0).SplitCurrentOrderDetail(1, "A").SplitFromLineNumber)
      Assert.True(orders.Save(), Issues(order))

      Dim payments As IBusinessObjectCollection = Collection("ARTransactions")
      payments.Filter.Add("OrderNumber", order.OrderNumber)
      payments.Filter.Add("TransactionTypeCode", "1")
      payments.Fill()
      Assert.Equal({-50D, -25D, 25D}, payments.Cast(Of IARTransaction)().Select(Function(t) t.ActualAmount).OrderBy(Function(a) a))
      Dim sales As IBusinessObjectCollection = Collection("ARTransactions")
      sales.Filter.Add("OrderNumber", order.OrderNumber)
      sales.Filter.Add("TransactionTypeCode", "4")
      sales.Fill()
      Assert.Equal({"1 25", "2 25"}, sales.Cast(Of IARTransaction)().GroupBy(Function(t) t.OrderLineNumber).OrderBy(Function(g) g.Key).Select(Function(g) g.Key & " " & g.Sum(Function(t) t.ActualAmount).ToString("0.##", Globalization.CultureInfo.InvariantCulture)))
      Dim schedules As IBusinessObjectCollection = [Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.OrderInfo, "OrderPaymentSchedules")
      schedules.Filter.Add("OrderNumber", order.OrderNumber)
      schedules.Fill()
      Assert.Equal({25D, 25D}, schedules.Cast(Of IOrderPaymentSchedule)().Select(Function(s) s.DueAmount))
    End Sub

    ''' <summary>An unapplied receipt's details show their eleven columns, in order, in a grid.</summary>
    <Fact>
    Public Sub UnappliedDetailsShowTheirColumnsInAGrid()
      Dim columns As ComponentModel.PropertyDescriptorCollection = CALNENIX.API.Generated.AccountingInfo.ARUnappliedDetailViewList.PropertyDescriptors()
      Assert.Equal({"ARTransactionNumber", "OrderNumber", "TransactionDate", "ReceiptNumber", "BaseAmount", "ActualAmount", "TransferOrder", "ActualCurrencyCode", "ExchangeRate", "Comments", "TransactionTypeCode"}, columns.Cast(Of ComponentModel.PropertyDescriptor)().Select(Function(d) d.Name).Take(11))
    End Sub

    ''' <summary>
    ''' A saved receipt whose payor is then cleared: saving its card of record stores nothing and
    ''' answers UPDATE.
    ''' </summary>
    <Fact>
    Public Sub CardOfRecordOfAReceiptWithoutPayorIsNotSaved()
      Dim batch As IARBatch = NewBatch()
      Assert.True(batch.OpenBatchForEdit(), Issues(batch))
      Try
        Dim receipts As IARReceipts = CType(Collection("ARReceipts"), IARReceipts)
        Dim receipt As IARReceipt = receipts.AddNew()
        receipt.MasterCustomerId = "AR0000000001"
        receipt.BillMasterCustomerId = "AR0000000001"
        receipt.ActualAmount = 100D
        receipt.Validate()
        Dim overpaid As IIssue = Assert.Single(receipt.ValidationIssues)
        overpaid.Responses.SelectedResponse = overpaid.Responses(StandardResponseEnum.Yes)
        Assert.True(CType(receipts, IBusinessObjectCollection).Save(), Issues(receipt))
        Dim saved As IBusinessObjectCollection = Collection("ARReceipts")
        saved.Filter.Add("ReceiptNumber", receipt.ReceiptNumber.ToString())
        saved.Fill()
        Dim read As IARReceipt = CType(Assert.Single(saved), IARReceipt)
        read.MasterCustomerId = ""
        Assert.Equal("UPDATE", read.SaveCreditCardOfRecord())
      Finally
        Assert.True(batch.CloseBatchForEdit(), Issues(batch))
      End Try
    End Sub

    ''' <summary>
    ''' A receipt detail made in return mode alone, on a posted receipt's order line, turns a new
    ''' payment amount into the refund (db/seed.sql: the unit's GL payable account a return needs).
    ''' </summary>
    <Fact>
    Public Sub ReturnModeReceiptDetailRefundsItsPaymentAmount()
      Dim order As IOrderMaster = InvoicedOrder(90001)
      PostedReceipt(order, 25D)
      Dim found As IOrderMasters = OrderTests.NewOrders()
      found.Fill(order.OrderNumber)
      Dim lineReturn As New CALNENIX.API.Base.OrderInfo.OrderReturn(CType(found(0), IOrderMaster), 1)
      Dim paid As ICancellationReceiptDetail = lineReturn.ReceiptDetails(0)
      Dim detail As New CALNENIX.API.Base.OrderInfo.ReceiptDetail(True) With {.ReceiptNo = paid.ReceiptNo, .ReceiptOrderDetails = paid.ReceiptOrderDetails,
        .Container = paid.Container, .OrderReturn = lineReturn, .ActualAmountAvailable = paid.ActualAmountAvailable, .CurrencyCode = paid.CurrencyCode}
      detail.PaymentAmount = 10D
      Assert.Equal({10D, 10D}, {detail.ActualRefundAmount, detail.BaseEquivalentRefundAmount})
    End Sub
  End Class
End Namespace

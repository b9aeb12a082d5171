Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Base.CreditCardInfo

Namespace Areas
  ''' <summary>
  ''' Credit cards: a card receipt authorized by the receipt itself, through CCProcessingInterface
  ''' and the delivery strategy to 005's processors and the VERISIGN handler (its gateway the
  ''' stand-in of stubs/), then saved (db/seed.sql: the VISA receipt type, its cash account and
  ''' merchant settings, the cardholder).
  ''' </summary>
  <Collection("AR batches")>
  Public Class CreditCardTests
    Public Sub New()
      Core.DataAccessTests.Connect()
    End Sub

    ''' <summary>A new batch listing the VISA receipt type, saved and opened for editing.</summary>
    Private Shared Function OpenCardBatch() As IARBatch
      Dim batches As IARBatches = CType(AccountingTests.Collection("ARBatches"), IARBatches)
      Dim batch As IARBatch = batches.AddNew()
      Dim detail As IARBatchDetail = batch.Details.AddNew()
      detail.ReceiptTypeCode = detail.ReceiptTypeCode.List("VISA").ToCodeObject()
      Assert.True(CType(batches, IBusinessObjectCollection).Save(), AccountingTests.Issues(batch))
      Assert.True(batch.OpenBatchForEdit(), AccountingTests.Issues(batch))
      Return batch
    End Function

    ''' <summary>
    ''' A VISA receipt of the cardholder paid on account: the first authorization asks whether the
    ''' overpayment becomes an unapplied receipt, and the answer Yes is validated.
    ''' </summary>
    Private Shared Function CardReceipt(receipts As IARReceipts, card As String, amount As Decimal) As IARReceipt
      Dim receipt As IARReceipt = receipts.AddNew()
      receipt.ReceiptTypeCode = receipt.ReceiptTypeCode.List("VISA").ToCodeObject()
      receipt.MasterCustomerId = "CC0000000001"
      receipt.BillMasterCustomerId = "CC0000000001"
      receipt.ActualAmount = amount
      receipt.CCReferenceDecrypted = card
      receipt.CCExpirationDate = New Date(Today.Year + 2, 12, 31)
      receipt.Cvv2Number = "123"
      Assert.False(receipt.AuthorizeCreditCardAndSave(True))
      Dim overpaid As IIssue = Assert.Single(receipt.ValidationIssues.OfType(Of CreateUnappliedReceiptTransactionIssue)())
      overpaid.Responses.SelectedResponse = overpaid.Responses(StandardResponseEnum.Yes)
      receipt.Validate()
      Return receipt
    End Function

    ''' <summary>
    ''' A good card is approved and the receipt saved with its authorization code, the card masked
    ''' and the overpayment unapplied; a bad card is declined with the gateway's reason and the
    ''' receipt stays pending, unsaved.
    ''' </summary>
    <Fact>
    Public Sub CardReceiptIsAuthorizedAndSaved()
      Dim batch As IARBatch = OpenCardBatch()
      Try
        Dim receipt As IARReceipt = CardReceipt(CType(AccountingTests.Collection("ARReceipts"), IARReceipts), "4111111111111111", 25D)
        Assert.True(receipt.AuthorizeCreditCardAndSave(), AccountingTests.Issues(receipt))
        Dim saved As IBusinessObjectCollection = AccountingTests.Collection("ARReceipts")
        saved.Filter.Add("ReceiptNumber", receipt.ReceiptNumber.ToString())
        saved.Fill()
        Dim read As IARReceipt = CType(Assert.Single(saved), IARReceipt)
        Assert.Equal({"A", "************1111"}, {read.ReceiptStatusCodeString, read.CCReference})
        Assert.Matches("^\d{6}$", read.CCAuthorization)
        Assert.Equal(25D, read.ActualAmount)
        Assert.Equal(-25D, Assert.Single(read.Transactions.Cast(Of IARTransaction)()).ActualAmount)

        Dim declined As IARReceipt = CardReceipt(CType(AccountingTests.Collection("ARReceipts"), IARReceipts), "4111111111111112", 25D)
        Assert.False(declined.AuthorizeCreditCardAndSave())
        Assert.Contains("Invalid card number", Assert.Single(declined.ValidationIssues.OfType(Of CreditCardAuthorizationFailedIssue)()).Message)
        Assert.Equal("P", declined.ReceiptStatusCodeString)
        Assert.True(declined.IsNewObjectFlag)
      Finally
        Assert.True(batch.CloseBatchForEdit(), AccountingTests.Issues(batch))
      End Try
    End Sub

    ''' <summary>
    ''' Before any authorization a card receipt can't be saved, and an expired card is refused
    ''' without being sent.
    ''' </summary>
    <Fact>
    Public Sub PendingAndExpiredCardsAreRefused()
      Dim batch As IARBatch = OpenCardBatch()
      Try
        Dim receipts As IARReceipts = CType(AccountingTests.Collection("ARReceipts"), IARReceipts)
        Dim receipt As IARReceipt = CardReceipt(receipts, "4111111111111111", 25D)
        Assert.False(CType(receipts, IBusinessObjectCollection).Save())
        Assert.Single(receipt.ValidationIssues.OfType(Of CannotSavePendingCreditCardReceipt)())

        receipt.CCExpirationDate = New Date(Today.Year - 1, 1, 31)
        Assert.False(receipt.AuthorizeCreditCardAndSave())
        Assert.Single(receipt.ValidationIssues.OfType(Of InvalidExpirationDateIssue)())
        Assert.Empty(receipt.ValidationIssues.OfType(Of CreditCardAuthorizationFailedIssue)())
        Assert.Equal("P", receipt.ReceiptStatusCodeString)
      Finally
        Assert.True(batch.CloseBatchForEdit(), AccountingTests.Issues(batch))
      End Try
    End Sub

    ''' <summary>
    ''' A card receipt paying an e-book that is available now (its download valid from today) is
    ''' all deposit: nothing of it is deferred as for a pre-order.
    ''' </summary>
    <Fact>
    Public Sub AvailableDownloadPaidByCardIsNotDeferred()
      Dim products As API.ProductInfo.IProducts = ProductTests.NewProducts()
      Dim product As API.ProductInfo.IProduct = ProductTests.AddProduct(products, "ECD", "E-book")
      Dim file As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup = product.DCDFiles.AddNew()
      file.ContentSourceCode = file.ContentSourceCode.List("URL").ToCodeObject()
      file.FileName = "https://example.org/e-book.pdf"
      file.DocumentTitle = "E-book"
      Dim rate As API.ProductInfo.IProductRateCode = product.RateCodes.GetRate("LIST", "STD")
      rate.EcommerceFlag = False
      rate.PricingList.CreateNewPrice(Date.Today).Price = 15D
      Assert.True(product.ValidateProduct(True), AccountingTests.Issues(product))
      Assert.True(products.Save(), AccountingTests.Issues(product))
      Dim orders As API.OrderInfo.IOrderMasters = OrderTests.NewOrders()
      Dim order As API.OrderInfo.IOrderMaster = OrderTests.NewOrder(orders, product.ProductId, 1)
      Assert.True(orders.Save(), AccountingTests.Issues(order))

      Dim batch As IARBatch = OpenCardBatch()
      Try
        Dim receipt As IARReceipt = CType(AccountingTests.Collection("ARReceipts"), IARReceipts).AddNew()
        receipt.ReceiptTypeCode = receipt.ReceiptTypeCode.List("VISA").ToCodeObject()
        receipt.MasterCustomerId = "ORDERCUST001"
        receipt.BillMasterCustomerId = "ORDERCUST001"
        Assert.True(receipt.ShowOpenOrderByInvoice(order.Details(0).InvoiceNumber))
        receipt.ApplyCash(15D)
        receipt.Validate()
        Assert.Equal({15D, 0D}, {receipt.ActualAmount, receipt.ActualDeferredAmount})
      Finally
        Assert.True(batch.CloseBatchForEdit(), AccountingTests.Issues(batch))
      End Try
    End Sub

    ''' <summary>A card number written in groups, with dashes or spaces, fits the VISA type as it does whole.</summary>
    <Fact>
    Public Sub GroupedCardNumberFitsItsReceiptType()
      Dim types As IARReceiptTypes = CType(AccountingTests.Collection("ARReceiptTypes"), IARReceiptTypes)
      CType(types, IBusinessObjectCollection).Fill()
      For Each card As String In {"4111111111111111", "4111-1111-1111-1111", "4111 1111 1111 1111"}
        Assert.Contains("VISA", types.GetValidReceiptTypesForCreditCard(card))
      Next
    End Sub

    ''' <summary>
    ''' A request answer's validation asks for the fields of its payment handler as it is then: the
    ''' PayPal transaction for PAYPAL, the card number for another handler.
    ''' </summary>
    <Fact>
    Public Sub AnswerNeedsTheFieldsOfItsPaymentHandler()
      Dim answer As API.CreditCardInfo.ICreditCardReqAnswer = CType(ProgramTests.Area(Enumerations.NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers").AddNew(), API.CreditCardInfo.ICreditCardReqAnswer)
      For Each handler As String In {"PAYPAL", "VERISIGN"}
        answer.PaymentHandler = handler
        answer.Validate()
        Dim missing As String() = answer.ValidationIssues.OfType(Of BusinessObjectPropertyMissingIssue)().Select(Function(i) i.PropertyName).ToArray()
        Assert.Equal({handler = "PAYPAL", handler <> "PAYPAL"}, {missing.Contains("PaypalTransactionId"), missing.Contains("CCAcctNumber")})
      Next
    End Sub
  End Class
End Namespace
